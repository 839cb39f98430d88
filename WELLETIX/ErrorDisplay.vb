' An error dialog that a caller sets up through ShowButtons before showing it. ShowButtons stores
' the image index, heading and detail in fields, chooses which buttons appear, sets the form
' height, and for admin logins fills errMsg with error text. The Load handler then copies the
' stored fields into the picture box and labels, so ShowButtons must run first. Each button
' handler only closes the form.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml


Public Class ErrorDisplay
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Index into ImgErrorList. It stays 0 unless the longer ShowButtons overload sets it.
    ''' </summary>
    Dim ImageDisplayValue As Integer
    Dim ErrorHeading, ErrorDetail As String
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

    ''' <summary>
    ''' After the four-argument overload, the fields keep their defaults: index 0 and Nothing for
    ''' both strings.
    ''' </summary>
    Private Sub ErrorDisplay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call ResetImage(ImageDisplayValue)
        Call ResetHeading(ErrorHeading)
        Call ResetDescription(ErrorDetail)

    End Sub
    Friend Sub ResetImage(ByVal intValue As Integer)
        PicError.Image = ImgErrorList.Images(intValue)

    End Sub
    Friend Sub ResetHeading(ByVal strHeading As String)
        ' Appends to the label's current text, so calling this twice repeats the heading.
        LblHeadingError.Text = LblHeadingError.Text & strHeading
    End Sub

    Friend Sub ResetDescription(ByVal strDescription As String)
        lblErrorDetail.Text = strDescription
    End Sub

    ''' <summary>
    ''' The empty Catch swallows every failure, which can leave the dialog only partly configured.
    ''' </summary>
    Public Sub ShowButtons(ByVal LogOff As Boolean, ByVal Retry As Boolean, ByVal Cancel As Boolean, ByVal IsAdminLogin As Boolean, ByVal ex As Object, Optional ByVal intImageDisplayValue As Integer = 0, Optional ByVal strErrorHeading As String = "", Optional ByVal strErrorDetail As String = "", Optional ByVal strCallSupport As String = "Please contact Northwind Support")
        Try
            ImageDisplayValue = intImageDisplayValue
            ErrorHeading = strErrorHeading
            ErrorDetail = strErrorDetail
            BtnLogOff.Visible = LogOff
            btnRetry.Visible = Retry
            BtnCancel.Visible = Cancel
            ' With neither Retry nor Cancel requested, Cancel moves to Retry's position and
            ' becomes "Ok", so the form still has a button that closes it.
            If Retry = False And Cancel = False Then
                BtnCancel.Top = btnRetry.Top
                BtnCancel.Text = "Ok"
                BtnCancel.Visible = True
            End If
            Label1.Text = strCallSupport
            If IsAdminLogin = True Then
                Me.Height = 250
                errMsg.Enabled = True
                If TypeOf ex Is PVPLibrary.SPErrorObject Then
                    errMsg.Text = CType(ex, PVPLibrary.SPErrorObject).ErrorDescription
                Else
                    ' CType throws for an object that is not an Exception, and the empty Catch
                    ' then leaves errMsg unset.
                    errMsg.Text = ThrowWebServiceException(CType(ex, Exception))
                End If
            Else
                Me.Height = 144
            End If

        Catch exError As Exception

        End Try

    End Sub
    Public Sub ShowButtons(ByVal LogOff As Boolean, ByVal Retry As Boolean, ByVal Cancel As Boolean, ByVal IsAdminLogin As Boolean)
        Try
            BtnLogOff.Visible = LogOff
            btnRetry.Visible = Retry
            BtnCancel.Visible = Cancel
            If IsAdminLogin = True Then
                Me.Height = 250
                errMsg.Enabled = True
                errMsg.Text = "LoanBeam has encountered some Internal Error"
            Else
                Me.Height = 144
            End If
        Catch ex As Exception
        End Try

    End Sub
    Private Sub BtnLogOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLogOff.Click
        Me.Close()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnRetry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetry.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Wraps only the message in a SoapException. Because that exception is never thrown, its
    ''' StackTrace is empty, so the result is mostly ssoap.ToString followed by CR LF.
    ''' </summary>
    Public Function ThrowWebServiceException(ByVal exp As Exception) As String
        Dim q As XmlQualifiedName = New XmlQualifiedName("Northwind")
        Dim ssoap As New SoapException(exp.Message, q)
        Dim detailStr As String
        detailStr = ssoap.ToString() + CChar(ChrW(13)) + CChar(ChrW(10)) + ssoap.StackTrace
        Return detailStr
    End Function

End Class

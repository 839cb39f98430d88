' Shows an error dialog whose picture, heading, message and detail text callers set through the
' Reset methods. One of the ShowButtons overloads then picks the visible buttons, sizes the form
' by admin status, fills the message box and appends that text to ServerError.txt in the
' application's base directory. Each button click sets three Cookievariable flags so that exactly
' one is True, then closes the form.
Imports System.Diagnostics
Imports System.Web.Services.Protocols
Imports IO = System.IO
Imports System.Xml

Public Class ErrorDisplay
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    Private Sub ErrorDisplay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' The index selects an entry in the ImgErrorList image list. An index outside that list makes
    ''' the collection throw.
    ''' </summary>
    Friend Sub ResetImage(ByVal intValue As Integer)
        Me.PicError.Image = Me.ImgErrorList.Images(intValue)
    End Sub

    Friend Sub ResetHeading(ByVal strHeading As String)
        ' Appends rather than replaces, so the label's existing text acts as a prefix and repeated
        ' calls accumulate.
        Me.LblHeadingError.Text = Me.LblHeadingError.Text + strHeading
    End Sub

    Friend Sub ResetMessage(ByVal strHeading As String)
        Me.errMsg.Text = strHeading
    End Sub

    ''' <summary>
    ''' The detail label becomes visible only when a description is supplied.
    ''' </summary>
    Friend Sub ResetDescription(ByVal strDescription As String)
        Me.lblErrorDetail.Visible = True
        Me.lblErrorDetail.Text = strDescription
    End Sub

    ''' <summary>
    ''' Overload for an error object. An SPErrorObject supplies its own ErrorDescription, and
    ''' anything else is formatted through ThrowWebServiceException. Any exception raised in here is
    ''' swallowed, which can leave the dialog only partly configured.
    ''' </summary>
    Public Sub ShowButtons(ByVal LogOff As Boolean, ByVal Retry As Boolean, ByVal Cancel As Boolean, ByVal IsAdminLogin As Boolean, ByVal ex As Object)
        Try


            Me.BtnLogOff.Visible = LogOff
            Me.btnRetry.Visible = Retry
            Me.BtnCancel.Visible = Cancel

            ' Admins get a 250-pixel-high form with the message box enabled, and other users get a
            ' 144-pixel form.
            If IsAdminLogin = True Then
                Me.Height = 250
                errMsg.Enabled = True
            Else
                Me.Height = 144
            End If
            ' The text is logged for every user; only an admin's dialog is tall enough to show it.
            If TypeOf (ex) Is PVPLibrary.SPErrorObject Then
                errMsg.Text = CType(ex, PVPLibrary.SPErrorObject).ErrorDescription
            Else
                errMsg.Text = ThrowWebServiceException(ex)
            End If

            ' Logs whatever text ended up in the message box, whichever branch produced it.
            WriteErrorInFile(errMsg.Text)

        Catch exError As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same layout rules as the object overload, but the caller provides the message text directly.
    ''' </summary>
    Public Sub ShowButtons(ByVal LogOff As Boolean, ByVal Retry As Boolean, ByVal Cancel As Boolean, ByVal IsAdminLogin As Boolean, ByVal strMessage As String)
        Try
            Me.BtnLogOff.Visible = LogOff
            Me.btnRetry.Visible = Retry
            Me.BtnCancel.Visible = Cancel

            If IsAdminLogin = True Then
                Me.Height = 250
                errMsg.Enabled = True
            Else
                Me.Height = 144
            End If
            errMsg.Text = strMessage

            WriteErrorInFile(errMsg.Text)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtnLogOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLogOff.Click
        ' Records which button closed the dialog by setting that flag to True and clearing the
        ' other two.
        Cookievariable.blnLogOff = True
        Cookievariable.blnCancel = False
        Cookievariable.blnRetry = False
        Me.Close()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Cookievariable.blnLogOff = False
        Cookievariable.blnCancel = True
        Cookievariable.blnRetry = False
        Me.Close()
    End Sub

    Private Sub btnRetry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetry.Click
        ' Before recording the retry choice, creates a DORLEVIKMainSupport and writes its SetUrl
        ' value to debug output only.
        Dim pvpws As DORLEVIKMainSupport
        pvpws = New DORLEVIKMainSupport()
        Debug.WriteLine(pvpws.SetUrl)
        Cookievariable.blnLogOff = False
        Cookievariable.blnCancel = False
        Cookievariable.blnRetry = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Wraps the message in a SoapException with a fixed qualified name and returns its ToString
    ''' followed by a line break and its StackTrace. Because this exception is never thrown,
    ''' StackTrace is Nothing, which concatenates as an empty string.
    ''' </summary>
    Function ThrowWebServiceException(ByVal exp As Exception) As String
        Dim queryName As XmlQualifiedName
        queryName = New XmlQualifiedName("Sylanex")
        Dim soapExcept As SoapException
        soapExcept = New SoapException(exp.Message, queryName)
        Return soapExcept.ToString & vbCrLf & soapExcept.StackTrace
    End Function

    Private Sub WriteErrorInFile(ByVal strErrorMessage As String)
        Dim path As String
        Dim w As IO.StreamWriter = Nothing
        Try
            path = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ServerError.txt")
            Try
                ' A missing file is created, and otherwise new entries go on the end of the
                ' existing content.
                If Not IO.File.Exists(path) Then
                    w = IO.File.CreateText(path)
                Else
                    w = IO.File.AppendText(path)
                End If
                ' Each entry is two blank lines, a dashed line, a 12-hour timestamp with AM/PM,
                ' the message, and a closing dashed line.
                w.WriteLine()
                w.WriteLine()
                w.WriteLine("-------------")
                w.WriteLine(Format(Date.Now, "MMM dd yyyy hh:mm:ss tt"))
            Catch exp As Exception

            End Try
            ' These writes sit outside the inner Try. If opening the file failed, w is Nothing
            ' here and the resulting exception is absorbed by the outer Catch, so nothing is
            ' logged.
            w.WriteLine(strErrorMessage)
            w.WriteLine("-------------")
            w.Flush()
        Catch exp As Exception

        Finally
            ' Closes the writer whenever one was opened, even if a write failed.
            If w IsNot Nothing Then
                w.Close()
            End If
        End Try
    End Sub
End Class

' Ribbon logic for a mortgage add-in: the user logs in and out, and opens document and form
' dialogs for the loan file named by the workbook property SPLBFileID. It also holds helpers for
' hex colors, cell comments, writing bytes to a file, and breaking a formula into cell addresses
' and quoted text. The add-document and view-forms handlers share one order of steps: check the
' service URL, fetch the loan info, then refuse if the file is purged. Logout clears the shared
' settings singleton and disables the ribbon's buttons through Globals.Ribbons.TDS.
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Core

Imports AlriDorNew.ErrorHandler

Imports JaldaTro
Imports Add_Ins_Helper
Imports ExcelFormulaParser

Partial Public Class GalleVik
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' These buttons are Friend so that the logout handler can disable them through the ribbon
    ''' collection's TDS property.
    ''' </summary>
    Friend WithEvents btn_Manage_Tempt As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents tbValidatetemplate As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents tbAddDocument As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents tbViewForms As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnEnable As Microsoft.Office.Tools.Ribbon.RibbonButton

    ''' <summary>
    ''' Accepts only the exact "#RRGGBB" form and returns White for any other input. For example,
    ''' "#FF8000" splits into "FF", "80" and "00", which gives RGB 255, 128, 0.
    ''' </summary>
    Public Shared Function HexToColor(ByVal hexString As String) As System.Drawing.Color
        If hexString.StartsWith("#") AndAlso hexString.Length = 7 Then

            Dim r = hexString.Substring(1, 2)
            Dim g = hexString.Substring(3, 2)
            Dim b = hexString.Substring(5, 2)

            ' Convert.ToInt32 with base 16 throws a FormatException if any pair is not valid hex,
            ' even when the length check passed.
            Return Color.FromArgb(Convert.ToInt32(r, 16), Convert.ToInt32(g, 16), Convert.ToInt32(b, 16))

        End If

        Return Color.White

    End Function
    ''' <summary>
    ''' Returns the trimmed text of the cell's comment, or an empty string when the cell has none.
    ''' On failure it logs the error, shows it and rethrows, so callers must handle the exception.
    ''' </summary>
    Private Function Comment(ByVal sheetName As String, ByVal CellRow As Integer, ByVal CellColumn As Integer) As String
        Try
            If Globals.ThisAddIn.Application.Worksheets(sheetName).cells(CellRow, CellColumn).Comment IsNot Nothing Then
                Dim cellComment As Microsoft.Office.Interop.Excel.Comment = Globals.ThisAddIn.Application.Worksheets(sheetName).cells(CellRow, CellColumn).Comment()
                Return cellComment.Text().Trim()
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Resets dsCellData and dsCelladdress to one empty slot, then fills them from the formula's
    ''' tokens. Returns True for any formula that starts with "=" and False otherwise. If an
    ''' exception is caught, the function ends without a Return and so yields the Boolean default,
    ''' False.
    ''' </summary>
    Private Function Isoldformula(ByVal obj) As Boolean
        Try
            ReDim Preserve Me.dsCellData(0)
            ReDim Preserve Me.dsCelladdress(0)
            Me.dsCellData(0) = Nothing
            Me.dsCelladdress(0) = Nothing
            If (obj.Formula.ToString.StartsWith("=")) Then
                Dim _formula As ExcelFormulaParser.ExcelFormula = New ExcelFormulaParser.ExcelFormula(obj.Formula)
                Dim str As String = Nothing
                Dim tokens As List(Of ExcelFormulaToken) = New List(Of ExcelFormulaToken)(_formula)
                For i As Integer = 0 To tokens.Count - 1 Step 1
                    ' A worksheet token sets the sheet prefix for the range tokens that follow it,
                    ' until a Stop token clears it.
                    If (tokens(i).Subtype = ExcelFormulaTokenSubtype.WorksheetReference) Then
                        str = tokens(i).Value
                    ElseIf (tokens(i).Subtype = ExcelFormulaTokenSubtype.Range) Then
                        ' A range such as "A1:B2" becomes two entries. If the current sheet is
                        ' "Sheet2", they are "Sheet2!A1" and "Sheet2!B2".
                        Dim Address As String() = tokens(i).Value.Split(CChar(":"))
                        For j As Integer = 0 To Address.Length - 1 Step 1
                            If str Is Nothing = False Then
                                Address(j) = str + "!" + Address(j)
                            End If
                            ' Each value goes into the last slot, and then the array grows by one.
                            ' The array therefore always ends with a trailing Nothing slot, and
                            ' its useful length is Length - 1.
                            Me.dsCelladdress(Me.dsCelladdress.Length - 1) = Address(j)
                            Array.Resize(Me.dsCelladdress, Me.dsCelladdress.Length + 1)
                        Next
                        Me.isAddress = True
                    ElseIf (tokens(i).Subtype = ExcelFormulaTokenSubtype.Text) Then
                        If (tokens(i).Value <> "<>") Then
                            ' Quoted text, except the literal "<>", is stored wrapped as
                            ' LB("text").
                            Me.dsCellData(Me.dsCellData.Length - 1) = "LB(" + """".ToString + tokens(i).Value + """".ToString + ")"
                            Array.Resize(Me.dsCellData, Me.dsCellData.Length + 1)
                            Me.isAddress = False
                        End If
                    ElseIf (tokens(i).Subtype = ExcelFormulaTokenSubtype.Stop) Then
                        str = Nothing
                    End If
                Next
                ' This final check replaces the isAddress values set inside the loop. The flag
                ' ends True only if at least one address was collected.
                If (Me.dsCelladdress(0) Is Nothing = False) Then
                    Me.isAddress = True
                Else
                    Me.isAddress = False
                End If
                Return True
            End If
            Return False
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString())
        End Try
    End Function
    Private Sub SaveTemplateDesignerData(ByVal intTemplateid As Integer, ByVal dsTemplateDesignerData As DataSet)
        Try
            ' Passes the template id and dataset to objSaveTemplateData. Errors are logged and
            ' shown but not rethrown, so the caller cannot tell that the save failed.
            objSaveTemplateData.SaveTemplateDesign(intTemplateid, dsTemplateDesignerData)
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString())
        End Try
    End Sub


    Private Sub tbAddDocument_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        Dim objDSInfo As DataSet
        ' The connectivity check comes first, so the web service is called only when the URL is
        ' reachable.
        If (CommonFnct.IsValidUrl() = False) Then
            CommonFnct.NetworkFailedWindow()
        Else
            objDSInfo = AddInsSupport.GetInstance(ApplicationSettings.LoadWSUrl()).GetLoanApplicationInfo(CustomLBProperty("SPLBFileID"))
            ' Reads only the first row of the first table, so the service must return at least one
            ' row for this file id.
            If (objDSInfo.Tables(0).Rows(0)("ispurged") = True) Then
                MessageBox.Show(" As part of our purging policy, GalleVik does not retain documents beyond a certain period. " + vbCrLf + " Files related to this application are no longer available with our system.Please contact GalleVik support for any assistance.", "GalleVik")
            Else

                Dim objAD As New frmAddNewDocs(CustomLBProperty("SPLBFileID"))
                objAD.ShowDialog()

            End If
        End If
    End Sub
    ''' <summary>
    ''' Reuses the return variable: it first holds the custom property object and then that object's
    ''' value. If the property is missing, the error is logged and shown, and the function returns
    ''' Nothing.
    ''' </summary>
    Public Function CustomLBProperty(ByVal prop As String)
        Try
            CustomLBProperty = Globals.ThisAddIn.Application.ActiveWorkbook.CustomDocumentProperties.Item(prop)
            CustomLBProperty = CustomLBProperty.value
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString())
        End Try
    End Function
    Private Sub tbViewForms_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        If (CommonFnct.IsValidUrl() = False) Then
            CommonFnct.NetworkFailedWindow()
        Else
            Dim objDSInfo As DataSet = AddInsSupport.GetInstance(ApplicationSettings.LoadWSUrl()).GetLoanApplicationInfo(CustomLBProperty("SPLBFileID"))
            ' Follows the same purge rule as tbAddDocument_Click. FrmView receives no file id
            ' here.
            If (objDSInfo.Tables(0).Rows(0)("ispurged") = True) Then
                MessageBox.Show(" As part of our purging policy, GalleVik does not retain documents beyond a certain period." + vbCrLf + " Files related to this application are no longer available with our system.Please contact " + vbCrLf + " GalleVik support for any assistance.", "GalleVik")
            Else

                Dim objView As New FrmView()
                objView.ShowDialog()

            End If
        End If
    End Sub
    Private Sub btn_ShowPane_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
    End Sub

    Private Function GenerateGUID() As String
        Dim g As String
        g = System.Guid.NewGuid().ToString()
        Return g
    End Function

    ''' <summary>
    ''' When blnCreateFile is True, FileMode.Create truncates or creates the file. When it is False,
    ''' FileMode.Append adds to the end, which lets a caller write the bytes in chunks. Returns
    ''' False on any exception instead of throwing.
    ''' </summary>
    Public Function ConvertBytesToFile(ByVal bt() As Byte, ByVal strTemppath As String, ByVal blnCreateFile As Boolean) As Boolean
        Dim objFStream As FileStream = Nothing
        Try
            If blnCreateFile Then
                objFStream = New FileStream(strTemppath, FileMode.Create, FileAccess.Write, FileShare.Write)
            Else
                objFStream = New FileStream(strTemppath, FileMode.Append, FileAccess.Write, FileShare.Write)
            End If
            objFStream.Write(bt, 0, bt.Length)
            objFStream.Close()
            Return True
        Catch ex As Exception
            Return False
        Finally
            ' Closing a FileStream that is already closed has no effect, so this runs safely after
            ' the Close on the success path.
            If objFStream IsNot Nothing Then objFStream.Close()
        End Try
    End Function

    Private Sub btn_HidePane_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
    End Sub

#Region "CommonFuction "

    Private Sub btnEnable_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        ' The button's label is the only record of login state: "Login" means logged out.
        If btnEnable.Label = "Login" Then
            Dim loginForm As New frmLogin
            loginForm.ShowDialog()
        Else
            Dim intLogout As Integer = CommonFunction.MessageWidow(vbNewLine + "Are you sure you want to logout of the GalleVik " & vbNewLine & "Addins ?", "else")
            If intLogout = vbYes Then

                ' Restores the large login look, so that the next click on this button takes the
                ' login branch.
                btnEnable.ControlSize = RibbonControlSize.RibbonControlSizeLarge

                btnEnable.Image = My.Resources.newenable

                btnEnable.Label = "Login"
                ' Settings are cleared before the buttons are disabled, so the stored session is
                ' gone even if a ribbon update fails.
                clearSitting()
                Globals.Ribbons.TDS.tbDesignTemplate.Enabled = False
                Globals.Ribbons.TDS.tbValidatetemplate.Enabled = False
                Globals.Ribbons.TDS.btn_Manage_Tempt.Enabled = False
                Globals.Ribbons.TDS.tbAddDocument.Enabled = False
                Globals.Ribbons.TDS.tbViewForms.Enabled = False
            End If
        End If
    End Sub

    Private Sub clearSitting()
        ' Blanks every identity and session field on the shared settings instance. SaveState then
        ' stores these cleared values, so a later start does not restore the old session.
        With JaldaTro.ApplicationSettings.GetInstance
            .UserName = Nothing
            .UserID = 0
            .AccountID = 0
            .IsAdminUser = False
            .LoggedInTime = Nothing
            .RememberMe = False
            .EP = Nothing
            .Authentication = Nothing
            .SaveState()
        End With
    End Sub


#End Region

End Class

''' <summary>
''' Typed access to the add-in's ribbons, reached as Globals.Ribbons.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")> _
<System.Diagnostics.DebuggerNonUserCode()> _
Friend NotInheritable Class ThisRibbonCollection
    Inherits Microsoft.Office.Tools.Ribbon.RibbonCollectionBase

    <System.Diagnostics.DebuggerNonUserCode()> _
     Friend ReadOnly Property TDS() As GalleVik
        Get
            ' This is the GalleVik ribbon instance that the logout code uses to disable buttons.
            Return Me.GetRibbon(Of GalleVik)()
        End Get
    End Property

    ''' <summary>
    ''' The factory is passed straight to the base class, which uses it when it creates the ribbons.
    ''' </summary>
    Friend Sub New(ByVal factory As Microsoft.Office.Tools.Ribbon.RibbonFactory)
        MyBase.New(factory)
    End Sub
End Class

' Lets the user name the current Excel selection and describe it as a repeatable group. On load,
' the range box is filled with the selection's address and the orientation list is set to its
' first item. Add name puts a VSTO named range with the typed name over the selected cells and
' copies the form's fields into a RepeatableGroup. Helper methods serialize a TemplateDesignerData
' to bytes, and read or replace the workbook's "RepeatableGroup" custom document property.
Imports System.IO
Imports Microsoft.Office.Tools.Excel
Imports Excel = Microsoft.Office.Interop.Excel
Imports Add_Ins_Helper
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

Public Class frmNameManager

    Dim DocumentName As String
    Dim strName As String
    Dim strRange As String
    Dim intOffSet As String
    Public StrSheetName As String
    Private EnumOrientation As String
    Dim textInCell As NamedRange
    Private SelectedRange As Excel.Range
    Public Sub New(ByVal docname As String)
        InitializeComponent()
        ' Removes ".xlsx" wherever it occurs, so "Loan.xlsx" becomes "Loan".
        Me.DocumentName = docname.Replace(".xlsx", "")

    End Sub
    Private Sub btnAddName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddName.Click
        Dim TemplateDesignerData As New TemplateDesignerData
        Dim mySheet As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveWorkbook.ActiveSheet
        Dim xlWorksheet As Excel.Worksheet = mySheet
        Dim vstoSheet2 As Microsoft.Office.Tools.Excel.Worksheet
        vstoSheet2 = Globals.Factory.GetVstoObject(xlWorksheet)
        ' The address is read again from the live selection, not from txtrange, so edits typed
        ' into the range box do not change which cells get named.
        Dim rngSelectedAddress As Excel.Range = vstoSheet2.Range(SelectedRangeAddress)
        textInCell = vstoSheet2.Controls.AddNamedRange(rngSelectedAddress, txtName.Text)

        Dim oDocument As Microsoft.Office.Core.DocumentProperties
        oDocument = Globals.ThisAddIn.Application.ActiveWorkbook.CustomDocumentProperties

        Dim objRepeatableName As New RepeatableGroup
        objRepeatableName.RepeatableName = Trim(txtName.Text)
        objRepeatableName.Comments = Trim(txtComment.Text)
        ' Val reads only the leading number, so "12abc" gives 12 and an empty box gives 0.
        objRepeatableName.Offset = Val(Trim(txtOffset.Text))
        objRepeatableName.Comments = Trim(txtComment.Text)
        objRepeatableName.Range = Trim(txtrange.Text)
        ' Stores the index as text, for example "0" for the first item, rather than the item's
        ' label.
        objRepeatableName.Orientation = Trim(cmbOrientation.SelectedIndex.ToString)
    End Sub
    Public Function PackSubJobPool_ByteArray(ByVal objTemplateData As TemplateDesignerData) As Byte()
        '1. Creating my memory stream to save data to  
        Dim SubJobPoolByteArray As Byte()
        Dim ms As System.IO.MemoryStream
        ms = New MemoryStream()


        '2. Creating the serialization mechanism 
        Dim formatter As BinaryFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter


        '3.  save the object into the stream
        formatter.Serialize(ms, objTemplateData)


        ReDim SubJobPoolByteArray(CInt(ms.Length()))
        ' ToArray returns exactly the bytes written to the stream, whatever the stream's current
        ' position.
        SubJobPoolByteArray = ms.ToArray


        ms.Flush()
        Return SubJobPoolByteArray

    End Function
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmNameRange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtrange.Text = SelectedRangeAddress()
        cmbOrientation.SelectedIndex = 0

    End Sub

    Function SelectedRangeAddress() As String
        Dim sheetName As String = Globals.ThisAddIn.Application.ActiveSheet.ToString
        SelectedRange = Globals.ThisAddIn.Application.Selection
        ' Address(0, 0) turns off both row and column absolute references, giving "A1:B3" rather
        ' than "$A$1:$B$3", with no sheet name.
        SelectedRangeAddress = SelectedRange.Address(0, 0).ToString
        Return SelectedRangeAddress
    End Function
    Private Sub AddProperties(ByVal repeatablegroup As Array)
        Dim ArrayRepeatable As Array
        Dim objPdfSignature As New TemplateDesignerData
        Dim oDocument As Microsoft.Office.Core.DocumentProperties
        oDocument = Globals.ThisAddIn.Application.ActiveWorkbook.CustomDocumentProperties
        ' A reference check is used, so a property with an empty value still counts as present
        ' here.
        If ReadDocumentProperty("RepeatableGroup") IsNot Nothing Then
            oDocument("RepeatableGroup").Delete()
        End If

        ArrayRepeatable = repeatablegroup
        ' Only the first array element is stored, converted to a string, and the earlier delete
        ' leaves a single property under this name.
        oDocument.Add("RepeatableGroup", False, Microsoft.Office.Core.MsoDocProperties.msoPropertyTypeString, Convert.ToString(repeatablegroup(0)))

    End Sub
    Private Function ReadDocumentProperty(ByVal propertyName As String) As String
        Dim objProperty As Microsoft.Office.Core.DocumentProperty
        Dim oDocument As Microsoft.Office.Core.DocumentProperties
        oDocument = Globals.ThisAddIn.Application.ActiveWorkbook.CustomDocumentProperties
        For Each objProperty In oDocument
            If objProperty.Name = propertyName Then
                ' Returns on the first property whose name matches exactly, as text.
                Return objProperty.Value.ToString()
            End If
        Next
        ' Nothing means no property of that name exists, which is what AddProperties checks for.
        Return Nothing
    End Function
End Class

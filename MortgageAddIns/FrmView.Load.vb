' Loads the view form for the loan file tied to the active workbook. It reads the workbook's file
' id custom property, asks a web service for the loan application, and stops early if that
' application is purged. Otherwise it builds current-year and previous-year fax form objects,
' either fresh from service data with their tree views, or with checked flags taken from
' selections already saved on the view form data sheet. FillFaxFormObject must run for the current
' year before the previous year, because the previous-year pass reads the id map the current-year
' pass fills.
Imports AlriDorNew
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports Add_Ins_Helper
Partial Public Class FrmView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the view forms help page with the shell's default handler, normally the browser, when
    ''' the title bar help button is clicked.
    ''' </summary>
    Private Sub FrmView_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
       System.Diagnostics.Process.Start("https://www.lbhelp.example/HelpEM/LBHlp/!SSL!/FlashHlp/View_Forms.htm")
    End Sub
    ''' <summary>
    ''' Two paths depend on whether the view form data sheet exists. With no sheet, the fax form
    ''' objects and both tree views are built from service data. With the sheet, saved selections
    ''' are loaded first so FillFaxFormObject can apply them, and ReadNodeInformation then takes
    ''' over.
    ''' </summary>
    Private Sub FrmView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' The wait cursor is reset on every exit path: the purged early return, normal
            ' completion and the Catch block.
            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
            Globals.ThisAddIn.dragTriggered = False
            btnApply.Enabled = False
            ' Late-bound object, so the GetLoanApplicationInfo and GetTemplateInformation calls
            ' below are resolved at run time against the web service URL from settings.
            Dim objViewBusiness As Object = AddInsSupport.GetInstance(ApplicationSettings.LoadWSUrl())
            Dim ds As DataSet

            ' Only row 0 of table 0 is used. An empty result makes Rows(0) throw, which the Catch
            ' logs and shows to the user.
            ds = objViewBusiness.GetLoanApplicationInfo(CustomLBProperty("SPLBFileID"))
            ' A purged application has no documents to show, so the form closes before any
            ' template or fax form data is requested.
            If ds.Tables(0).Rows(0).Item("ispurged") = True Then
                MsgBox(" As part of our purging policy, LoanBeam does not retain documents beyond a certain period. " & Chr(13) & Chr(10) & " Files related to this application are no longer available with our system. " & Chr(13) & Chr(10) & " Please contact LoanBeam support for any assistance..")
                Me.Close()
                Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
                Exit Sub
            End If
            dstemplateinfo = objViewBusiness.GetTemplateInformation(ds.Tables(0).Rows(0).Item("ApplicationID"), CustomLBProperty("SPLBFileID"))
            ' Adds the Data and DataType columns to dtDesignerData. A second call on the same
            ' table would fail because those column names would already exist.
            CreateDesignerDataTable()
            _LoanApplication = New AlriDorNew.LoanApplication

            _LoanApplication.ApplicationID = ds.Tables(0).Rows(0).Item("ApplicationID")
            _LoanApplication.LoanID = ds.Tables(0).Rows(0).Item("LoanID")
            _LoanApplication.BFirstName = ds.Tables(0).Rows(0).Item("BorrowerFirstName")
            _LoanApplication.BLastName = ds.Tables(0).Rows(0).Item("BorrowerLastName")
            _LoanApplication.Pages = ds.Tables(0).Rows(0).Item("PageCount")
            ' Cleared so that both FillFaxFormObject passes below append to an empty list.
            arrobjFaxForms.Clear()
            'Get repeatable group data
            dsRepetableFaxFormId = GetRepetableGroupData()

            ' The current-year pass must precede the previous-year pass because it fills
            ' dctMapFaxFormid. That map is what links previous-year forms back to their
            ' current-year forms.
            If SheetExists(strViewFormDataSheet) <> True Then
                dsviewFormData = objDisplayViewForm.PopulateViewFormData(_LoanApplication.ApplicationID)
                dsApplictionRepetableGroupData = _
               objDisplayViewForm.GetApplicationRepetableGroupData(_LoanApplication.ApplicationID, CustomLBProperty("SPLBFileID"))
                FillFaxFormObject(dsviewFormData.Tables(0), Add_Ins_Helper.FaxForm.TaxYearTypeEnum.CurrentYear.ToString, Add_Ins_Helper.FaxForm.TaxYearTypeEnum.CurrentYear)
                GenerateCurrentYearTreeview(Add_Ins_Helper.FaxForm.TaxYearTypeEnum.CurrentYear)
                FillFaxFormObject(dsviewFormData.Tables(1), Add_Ins_Helper.FaxForm.TaxYearTypeEnum.PreviousYear.ToString, Add_Ins_Helper.FaxForm.TaxYearTypeEnum.PreviousYear)
                GeneratePreviousTreeview(Add_Ins_Helper.FaxForm.TaxYearTypeEnum.PreviousYear)
            Else
                ' In this branch, dsExistingFaxFormData is loaded before FillFaxFormObject runs,
                ' so saved checked flags override the flags from the service.
                btnApply.Enabled = False
                dsApplictionRepetableGroupData = objDisplayViewForm.GetApplicationRepetableGroupData(_LoanApplication.ApplicationID, CustomLBProperty("SPLBFileID"))

                dsviewFormData = objDisplayViewForm.PopulateViewFormData(_LoanApplication.ApplicationID)
                dsExistingFaxFormData = GetFaxFormData1()
                FillFaxFormObject(dsviewFormData.Tables(0), Add_Ins_Helper.FaxForm.TaxYearTypeEnum.CurrentYear.ToString, Add_Ins_Helper.FaxForm.TaxYearTypeEnum.CurrentYear)
                FillFaxFormObject(dsviewFormData.Tables(1), Add_Ins_Helper.FaxForm.TaxYearTypeEnum.CurrentYear.ToString, Add_Ins_Helper.FaxForm.TaxYearTypeEnum.PreviousYear)
                ReadNodeInformation()

            End If
            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault

        Catch ex As Exception

            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "LoanBeam AddinsError")
            MsgBox(ex.Message.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Defines the designer table's schema: a string Data column and an Int32 DataType column.
    ''' AddDesignerDataRow writes to them by position.
    ''' </summary>
    Private Sub CreateDesignerDataTable()
        Try
            Dim colData As New DataColumn("Data")
            colData.DataType = Type.GetType("System.String")
            Dim colDataType As New DataColumn("DataType")
            colDataType.DataType = Type.GetType("System.Int32")
            dtDesignerData.Columns.Add(colData)
            dtDesignerData.Columns.Add(colDataType)
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "LoanBeam AddinsError")
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Appends one row, writing strData to column 0 and DataType to column 1. It relies on
    ''' CreateDesignerDataTable having already added those columns. Errors are logged and rethrown
    ''' so the caller's handler sees them.
    ''' </summary>
    Private Sub AddDesignerDataRow(ByVal strData As String, ByVal DataType As Integer)
        Try
            Dim dr As DataRow
            dr = dtDesignerData.NewRow()
            dr.Item(0) = strData
            dr.Item(1) = DataType
            dtDesignerData.Rows.Add(dr)
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "LoanBeam AddinsError")
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns Nothing when the repeatable group sheet is absent or the query fails, since the
    ''' function then ends without a Return. Callers must allow for that.
    ''' </summary>
    Private Function GetRepetableGroupData() As DataSet
        Try
            If SheetExists("RepeatableGroupSheet") Then
                Dim dsRepeatableGroup As New DataSet
                Dim strConnection As String
                ' The ACE OLE DB provider reads the workbook file at this path, not the live Excel
                ' object model, so the data comes from the copy on disk.
                Dim strExcelWkbkName As String = Globals.ThisAddIn.Application.ActiveWorkbook.FullName
                'Use next line if excel is 2007 version
                strConnection = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & strExcelWkbkName & ";Extended Properties='Excel 12.0;HDR=NO;IMEX=1;'"
                Dim cmd As New String("SELECT * FROM [RepeatableGroupSheet$]".ToCharArray)
                Dim objConnExcel As New OleDbConnection(strConnection)
                Dim objCmdSelect As New OleDbDataAdapter(cmd, objConnExcel)
                objCmdSelect.Fill(dsRepeatableGroup)
                objConnExcel.Close()
                objCmdSelect.Dispose()
                Return dsRepeatableGroup
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "LoanBeam AddinsError")
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds saved selections from the sheet's used range into a four-column table:
    ''' ApplicationFaxFormId, ApplicationSetID, OriginalYr and checked. Rows with an empty first
    ''' cell are skipped. It returns Nothing if the sheet is absent or reading fails.
    ''' </summary>
    Private Function GetFaxFormData1() As DataSet
        Try
            If SheetExists("ViewFormDataSheet") Then
                Dim ExistingFaxFormData As New DataSet
                Dim TempTableforfaxformdata As New DataTable
                Dim colFaxFormId As New DataColumn("ApplicationFaxFormId")
                colFaxFormId.DataType = Type.GetType("System.Double")
                Dim colApplicationSetId As New DataColumn("ApplicationSetID")
                colApplicationSetId.DataType = Type.GetType("System.Double")
                Dim colOriginalyear As New DataColumn("OriginalYr")
                colOriginalyear.DataType = Type.GetType("System.Int32")
                Dim colChecked As New DataColumn("checked")
                colChecked.DataType = Type.GetType("System.Boolean")
                TempTableforfaxformdata.Columns.Add(colFaxFormId)
                TempTableforfaxformdata.Columns.Add(colApplicationSetId)
                TempTableforfaxformdata.Columns.Add(colOriginalyear)
                TempTableforfaxformdata.Columns.Add(colChecked)
                ExistingFaxFormData.Tables.Add(TempTableforfaxformdata)

                UsedRange = Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(strViewFormDataSheet).UsedRange

                ' Sheet columns 1 to 4 map to the table columns in order. Values are converted to
                ' Double, Double, Int32 and Boolean when added, and a cell that cannot convert
                ' throws, which is logged and yields Nothing.
                For i As Integer = 1 To UsedRange.Rows.Count
                    If UsedRange.Cells(i, 1).value IsNot Nothing Then
                        ExistingFaxFormData.Tables(0).Rows.Add(UsedRange.Cells(i, 1).value, UsedRange.Cells(i, 2).value, UsedRange.Cells(i, 3).value, UsedRange.Cells(i, 4).value)
                    End If
                Next
                Return ExistingFaxFormData
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "LoanBeam AddinsError")

        End Try

    End Function

    ''' <summary>
    ''' Reads the whole view form data sheet through OLE DB with the same connection settings as
    ''' GetRepetableGroupData. It shows message boxes between steps and returns Nothing when the
    ''' sheet is absent or the query fails.
    ''' </summary>
    Private Function GetFaxFormData() As DataSet
        Try
            If SheetExists("ViewFormDataSheet") Then
                Dim dsRepeatableGroup As New DataSet
                Dim strConnection As String
                Dim strExcelWkbkName As String = Globals.ThisAddIn.Application.ActiveWorkbook.FullName
                'Use next line if excel is 2007 version
                strConnection = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & strExcelWkbkName & ";Extended Properties='Excel 12.0;HDR=NO;IMEX=1;'"
                Dim cmd As New String("SELECT * FROM [ViewFormDataSheet$]".ToCharArray)
                Dim objConnExcel As New OleDbConnection(strConnection)
                MsgBox("step1")
                Dim objCmdSelect As New OleDbDataAdapter(cmd, objConnExcel)
                MsgBox("step2")

                objCmdSelect.Fill(dsRepeatableGroup)
                objConnExcel.Close()
                objCmdSelect.Dispose()
                MsgBox("step3")
                Return dsRepeatableGroup
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "LoanBeam AddinsError")
        End Try
    End Function
    ''' <summary>
    ''' Returns the value of the named custom document property of the active workbook. The first
    ''' assignment holds the property object and the second replaces it with its value. A missing
    ''' property is logged and shown, and Nothing is returned.
    ''' </summary>
    Public Function CustomLBProperty(ByVal prop As String)
        Try
            CustomLBProperty = Globals.ThisAddIn.Application.ActiveWorkbook.CustomDocumentProperties(prop)
            CustomLBProperty = CustomLBProperty.value
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "LoanBeam AddinsError")
            MsgBox(ex.Message.ToString())
        End Try
    End Function
    ''' <summary>
    ''' Groups flat rows into one FaxForm per distinct FaxFormID and ApplicationFaxFormID pair, with
    ''' each matching row adding one FaxFormField. Form-level properties are reassigned on every
    ''' row, so the last matching row's values remain. intYr selects how LinkFaxFormid is set.
    ''' </summary>
    Private Sub FillFaxFormObject(ByVal dtFaxFormdata As DataTable, ByVal strYearType As String, ByVal intYr As Integer)
        Try
            Dim strfaxformid As String = "FaxFormID"
            Dim arrColumnArray() As String = {"FaxFormID", "ApplicationFaxFormID"}
            Dim strExpression As String
            Dim arrFilterRows() As DataRow

            dtFaxFormdata.DefaultView.ToTable(True, strfaxformid)
            For Each drFaxFormRow As DataRow In dtFaxFormdata.DefaultView.ToTable(True, arrColumnArray).Rows

                ' Values are quoted, so DataTable.Select compares them after conversion. For
                ' example, pair 10 and 55 gives "FaxFormID= '10' and ApplicationFaxFormID= '55'".
                strExpression = "FaxFormID= '" & drFaxFormRow.Item(0) & "' and ApplicationFaxFormID= '" & drFaxFormRow.Item("ApplicationFaxFormID") & "'"
                arrFilterRows = dtFaxFormdata.Select(strExpression)
                Dim objFaxForm As New FaxForm
                For Each drFaxFormRowData As DataRow In arrFilterRows
                    objFaxForm.FormId = drFaxFormRowData.Item("FaxFormID")
                    ' Current year: the row with FaxFormID 10 and PYFaxFormID 7 stores 7 mapped to
                    ' 10. Previous year: a row with FaxFormID 7 then gets LinkFaxFormid 10. Only
                    ' the first current-year mapping for a given previous-year id is kept.
                    If intYr = FaxForm.TaxYearTypeEnum.CurrentYear Then
                        objFaxForm.LinkFaxFormid = drFaxFormRowData.Item("PYFaxFormID")
                        If Not dctMapFaxFormid.ContainsKey(drFaxFormRowData.Item("PYFaxFormID")) Then
                            dctMapFaxFormid.Add(drFaxFormRowData.Item("PYFaxFormID"), drFaxFormRowData.Item("FaxFormID"))
                        End If
                    Else
                        If dctMapFaxFormid.ContainsKey(drFaxFormRowData.Item("FaxFormID")) Then
                            objFaxForm.LinkFaxFormid = dctMapFaxFormid.Item(drFaxFormRowData.Item("FaxFormID"))
                        End If
                    End If
                    objFaxForm.ApplicationFaxFormId = drFaxFormRowData.Item("ApplicationFaxFormID")
                    objFaxForm.FormName = drFaxFormRowData.Item("Faxformname")
                    objFaxForm.FaxCode = drFaxFormRowData.Item("FaxFormDWPCode")
                    ' The net result is that the form is checked only when blFaxFormChecked is 1
                    ' and MissingDocPage2 is not 1. The field below follows the same rule using
                    ' blFaxFormFieldChecked.
                    If Convert.ToInt16(drFaxFormRowData.Item("blFaxFormChecked")) = 1 Then
                        objFaxForm.checked = True
                        If drFaxFormRowData.Item("MissingDocPage2") = 1 Then
                            objFaxForm.checked = False
                        Else
                            objFaxForm.checked = True
                        End If
                    Else
                        objFaxForm.checked = False
                        If drFaxFormRowData.Item("MissingDocPage2") = 1 Then
                            objFaxForm.checked = False
                        Else
                            objFaxForm.checked = False
                        End If
                    End If
                    objFaxForm.strGroupType = drFaxFormRowData.Item("GroupName")
                    objFaxForm.OriginalYr = intYr
                    objFaxForm.ModifiedYr = intYr
                    objFaxForm.Taxyear = drFaxFormRowData.Item("TaxYear")
                    objFaxForm.OriginalTaxyear = drFaxFormRowData.Item("OriginalTaxYear")
                    objFaxForm.ModifiedState = FaxForm.IsModifiedState.ModifiedRowYes
                    objFaxForm.Dirty = FaxForm.IsModifiedYrEnum.ModifiedYes
                    objFaxForm.SetID = drFaxFormRowData.Item("FaxFormSetID")
                    objFaxForm.ApplicationSetID = drFaxFormRowData.Item("ApplicationFaxFormSetID")


                    ' This key matches the saved-selection table built by GetFaxFormData1 on
                    ' application form id, set id and original year.
                    strExpression = "ApplicationFaxFormId= '" & objFaxForm.ApplicationFaxFormId & "' and ApplicationSetID= '" & objFaxForm.ApplicationSetID & "' and OriginalYr='" & objFaxForm.OriginalYr & "'"

                    Dim objFaxField As New FaxFormField
                    objFaxField.FieldId = drFaxFormRowData.Item("FaxFormFieldID")
                    objFaxField.Namerange = drFaxFormRowData.Item("FaxFieldName")
                    objFaxField.FaxCode = drFaxFormRowData.Item("FaxDWPCode")
                    If Convert.ToInt16(drFaxFormRowData.Item("blFaxFormFieldChecked")) = 1 Then
                        objFaxField.checked = True
                        If drFaxFormRowData.Item("MissingDocPage2") = 1 Then
                            objFaxField.checked = False
                        Else
                            objFaxField.checked = True
                        End If
                    Else
                        objFaxField.checked = False
                        If drFaxFormRowData.Item("MissingDocPage2") = 1 Then
                            objFaxField.checked = False
                        Else
                            objFaxField.checked = False
                        End If
                    End If
                    ' The four-column test matches the table GetFaxFormData1 builds. When a saved
                    ' row matches, its checked value replaces both the form's flag and the field's
                    ' flag from the service.
                    If Not IsNothing(dsExistingFaxFormData) AndAlso dsExistingFaxFormData.Tables(0).Columns.Count = 4 Then
                        Dim drArrSetCheck() As DataRow = dsExistingFaxFormData.Tables(0).Select(strExpression)
                        If drArrSetCheck.Length <> 0 Then
                            objFaxForm.checked = DirectCast(drArrSetCheck(0).Item(3), Boolean)
                            objFaxField.checked = DirectCast(drArrSetCheck(0).Item(3), Boolean)
                        End If
                    End If
                    objFaxField.Taxyear = drFaxFormRowData.Item("FieldTaxyear")
                    objFaxField.DataType = drFaxFormRowData.Item("DataType")
                    objFaxField.OriginalTaxyear = drFaxFormRowData.Item("FieldOriginalTaxyear")
                    objFaxField.amount = drFaxFormRowData.Item("FFValue")

                    ' Every field starts at cell row 1, column 1 here; no real cell position is
                    ' computed in this method.
                    objFaxField.CellRow = 1
                    objFaxField.CellColumn = 1
                    objFaxField.OriginalYr = intYr
                    objFaxField.ModifiedYr = intYr
                    objFaxField.ModifiedState = FaxFormField.IsModifiedState.ModifiedRowYes
                    objFaxField.Dirty = FaxFormField.IsModifiedYrEnum.ModifiedYes
                    objFaxField.ApplicationFileID = drFaxFormRowData.Item("ApplicationFileID")
                    objFaxField.FilePageNo = drFaxFormRowData.Item("FilePageNo")
                    objFaxForm.addFaxFormField(objFaxField)

                Next
                ' Added once per distinct pair, after all of its rows have contributed fields.
                arrobjFaxForms.Add(objFaxForm)
            Next
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "LoanBeam AddinsError")
            MsgBox(ex.Message.ToString())
        End Try
    End Sub
End Class

' Refreshes an Excel output workbook with newer submission data from a web service, using the file
' and submission IDs stored as custom document properties on the active workbook. The refresh
' click first confirms the workbook carries a submission ID, then asks ShowRefresh whether the
' service reports updated data. Only after both checks pass does it fetch loan, template,
' fax-form, document and template-design datasets. It then runs a fixed sequence of clearing,
' table-building, writing and comment steps against the sheet. The form fields hold the fetched
' datasets and the populated structure so that the later steps in that sequence can reach them.
Imports Add_Ins_Helper
Imports System.Runtime.Remoting
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports System.Threading.Thread
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Microsoft.VisualStudio.Tools
Imports MortgageAddIns.ConstantClass


Partial Public Class ucRefreshToolbar


    ''' <summary>
    ''' Filled during a refresh: the first holds the updated fax-form data and the second holds the
    ''' back-dated data for the same application and submission.
    ''' </summary>
    Dim dsFaxdata, dsK1data As DataSet
    Public dsTemplateDesignData As DataSet
    Dim objOutputData As Object
    ''' <summary>
    ''' Built from the fax data just before the output-writing steps, and kept in a field rather
    ''' than a local variable.
    ''' </summary>
    Dim objPopulationData As LBExcelPopulationData
    Public dctAppendedFormula As New Dictionary(Of String, String)
    Public dctDataFormula1, dctDataFormula As New Dictionary(Of String, String)
    Public cell As Microsoft.Office.Interop.Excel.Range
    Public rtgrname As String = Nothing
    Public EditRepetableGroup As String = Nothing
    Public EditRepetableSheetName As String = Nothing
    Public dstemplateinfo As DataSet
    Public dsMissingDocuments As DataSet
    Public dsDocuments As DataSet
    Public FrRepetableGroupId As Integer
    Public strLastNameRange As String
    Public strRepetableSheetName As String
    Public dtAppendedFormula As New DataTable("AppendedFormula")
    Public dtFormulaData As New DataTable("FormulaData")
    Public dtFormulaData1 As New DataTable("FormulaData1")
    Public dctCommentFormulaData As New Dictionary(Of String, String)
    Public dctUserDefinedComment As New Dictionary(Of String, String)
    Public dctAppendedFaxData As New Dictionary(Of String, String)
    Public AppendCellRow As Integer
    Public AppendCellColumn As Integer
    Public NativeWorksheet As Microsoft.Office.Interop.Excel.Worksheet
    Public worksheet As Microsoft.Office.Tools.Excel.Worksheet
    ''' <summary>
    ''' During a refresh it is given the template-info table and the fax-code table (the second
    ''' tables of their datasets) before any writing step runs.
    ''' </summary>
    Private CommonFnct As New CommonFunction
    Private dtDesignerData As New DataTable("DesignerData")

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub btnRefreshData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshData.Click
        Try
            ' This service instance serves the fax-form and template-design calls, while a
            ' separate instance made below serves the loan, template and document lookups.
            objOutputData = Add_Ins_Helper.AddInsSupport.GetInstance(ApplicationSettings.LoadWSUrl())
            Globals.ThisAddIn.dragTriggered = False
            ' A workbook without this custom property is treated as not being an output file, and
            ' nothing is fetched.
            If CheckProperty("SubmissionQueueID") = True Then
                btnRefreshData.Enabled = False
                If ShowRefresh() = True Then

                    btnRefreshData.Enabled = False
                    Dim objWebService As Object = Add_Ins_Helper.AddInsSupport.GetInstance(ApplicationSettings.LoadWSUrl())
                    ' Every later lookup uses the ApplicationID from the first row of the first
                    ' table, so an empty result fails here and lands in the Catch.
                    Dim dsLoanData As DataSet = objWebService.GetLoanApplicationInfo(CustomLBProperty("SPLBFileID"))
                    dstemplateinfo = objWebService.GetTemplateInformation(dsLoanData.Tables(0).Rows(0)("ApplicationID"), CustomLBProperty("SPLBFileID"))
                    CommonFnct.dtTemplateInfo = dstemplateinfo.Tables(1)
                    dsFaxdata = objOutputData.GetUpdatedOutputFaxFormData(dsLoanData.Tables(0).Rows(0)("ApplicationID"), CustomSubmissionProperty("SubmissionQueueID"))
                    CommonFnct.dtFaxCodeData = dsFaxdata.Tables(1)

                    ' An empty first table only raises a notice; the refresh still carries on.
                    If dsFaxdata.Tables(0).Rows.Count = 0 Then
                        MsgBox("Data from the most recent submission were duplicates of documents " & vbCrLf & " previously uploaded ; therefore no new data has been refreshed")
                    End If

                    ' The first column of the third table is compared between its second and first
                    ' rows. For example, if row 1 holds 3 and row 0 holds 2, the user is sent to
                    ' the dashboard, the button is re-enabled and nothing is written.
                    If dsFaxdata.Tables(2).Rows(1).Item(0) > dsFaxdata.Tables(2).Rows(0).Item(0) Then
                        MsgBox("The data from the additional documents is available in a new Excel file." & vbCrLf & vbCrLf & " Please download a copy from the dashboard under ‘Files for Download’.")
                        btnRefreshData.Enabled = True
                        Exit Sub
                    End If

                    dsK1data = objOutputData.GetBackDatedOutputFaxFormData(dsLoanData.Tables(0).Rows(0)("ApplicationID"), CustomSubmissionProperty("SubmissionQueueID"))
                    dsDocuments = objWebService.GetDocumentLists(dsLoanData.Tables(0).Rows(0)("ApplicationID"))
                    dsMissingDocuments = objWebService.GetMissingDocuments(dsLoanData.Tables(0).Rows(0)("ApplicationID"))
                    dsTemplateDesignData = objOutputData.GetTemplateDesignData(dstemplateinfo.Tables(0).Rows(0)("TemplateID"), dstemplateinfo.Tables(0).Rows(0)("Version"))
                    ' The back-dated checks run only when that dataset has tables. Each of the two
                    ' checks that returns False falls back to K2080data, so K2080data can run
                    ' twice.
                    If dsK1data.Tables.Count <> 0 Then
                        If K65100data(dsFaxdata, dsK1data) = False Then
                            K2080data(dsFaxdata, dsK1data)
                        End If
                        If K20100data(dsFaxdata, dsK1data) = False Then
                            K2080data(dsFaxdata, dsK1data)

                        End If
                    End If
                    ' The earlier document-list and missing-document ranges are cleared first,
                    ' then the formula and designer tables are built and loaded from the template
                    ' design data. After that, output is written and comments are updated, and the
                    ' view-form sheet is deleted last.
                    DeleteDocumentListRange()
                    DeleteMissingDocumentRange()
                    CreateFormulaDataTable()
                    CreateFormulaData1Table()
                    CreateFormulaData2Table()
                    CreateDesignerDataTable()
                    AppendedFormulaType(dsTemplateDesignData)
                    DataFormulaRepetableGroup(dsTemplateDesignData)
                    DataFormula(dsTemplateDesignData)
                    objPopulationData = PopulateObjectStructure(dsFaxdata)
                    WriteFieldsToOutput()
                    WriteDataFormula()
                    WriteRepeatablesToOutput()
                    RePopulateAppendedFormulaFaxData()
                    UpdateComments()
                    DeleteViewFormSheet()
                    ' Called only after every write step has succeeded. An exception earlier in
                    ' the sequence skips it.
                    CustomProperty("SubmissionQueueID")
                    btnRefreshData.Enabled = True
                Else
                    btnRefreshData.Enabled = True
                End If
            Else
                MsgBox("This is not valid GalleVik Output File", , "GalleVik")
            End If
        Catch ex As Exception
            ' Errors here are logged, shown to the user, and the button is enabled again.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
            btnRefreshData.Enabled = True

        End Try
    End Sub
    ''' <summary>
    ''' When the function exits through the Catch, no value is assigned, so it returns False and the
    ''' click handler just re-enables the button.
    ''' </summary>
    Private Function ShowRefresh() As Boolean
        Dim dsChkRefresh As DataSet
        Dim intChkRefresh As Integer
        Dim objWebService As Object
        Try
            objWebService = Add_Ins_Helper.AddInsSupport.GetInstance(ApplicationSettings.LoadWSUrl())
            dsChkRefresh = objWebService.GetLoanApplicationInfo(CustomLBProperty("SPLBFileID"))
            ' The submission queue ID comes from the add-in's dictionary, keyed by file ID, when
            ' that file is present there; otherwise it is read from the workbook property.
            If Not Globals.ThisAddIn.dctFileSubmissionQueue.ContainsKey(CustomLBProperty("SPLBFileID")) Then
                intChkRefresh = objWebService.IsOutputFaxFormDataUpdated(dsChkRefresh.Tables(0).Rows(0)("ApplicationID"), CustomSubmissionProperty("SubmissionQueueID"))
            Else
                intChkRefresh = objWebService.IsOutputFaxFormDataUpdated(dsChkRefresh.Tables(0).Rows(0)("ApplicationID"), Globals.ThisAddIn.dctFileSubmissionQueue(CustomLBProperty("SPLBFileID")))
            End If

            ' Any nonzero result from the service counts as updated data. Zero also hides the
            ' refresh task pane if one exists.
            If intChkRefresh <> 0 Then
                ShowRefresh = True
            Else
                ShowRefresh = False
                If Not Globals.Ribbons.TDS.RefreshTaskPane Is Nothing Then Globals.Ribbons.TDS.RefreshTaskPane.Visible = False
            End If

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Function


    ''' <summary>
    ''' Any exception, such as having no active workbook or a missing property, is reported as False
    ''' rather than raised.
    ''' </summary>
    Public Function CheckProperty(ByVal prop As String) As Boolean
        Try
            If (Globals.ThisAddIn.Application.ActiveWorkbook.CustomDocumentProperties(prop)) Is Nothing Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the property's Value. On failure the error is logged and shown, and Nothing is
    ''' returned, because customPro is never assigned.
    ''' </summary>
    Public Function CustomLBProperty(ByVal prop As String) As Object
        Dim customPro As Object
        Try
            customPro = Globals.ThisAddIn.Application.ActiveWorkbook.CustomDocumentProperties(prop)
            customPro = customPro.value


        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)

        End Try
        Return customPro
    End Function

    ''' <summary>
    ''' Behaves the same as CustomLBProperty. It is kept as a separate entry point for
    ''' submission-related properties.
    ''' </summary>
    Public Function CustomSubmissionProperty(ByVal prop As String) As Object
        Dim customPro As Object
        Try
            customPro = Globals.ThisAddIn.Application.ActiveWorkbook.CustomDocumentProperties(prop)
            customPro = customPro.value

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)

        End Try
        Return customPro
    End Function



End Class

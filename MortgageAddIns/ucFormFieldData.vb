' The code is an Excel add-in user control with two jobs. It shows a tree of tax-form fields that
' a late-bound web service returns for a chosen tax year and account, and it lets the user put an
' LB("code") reference into the active cell or onto the clipboard. It also manages repeatable
' groups: workbook names kept in the shared TemplateDesignerData.arrrepeatablegroup list and
' mirrored, one row per group, into a hidden sheet called RepeatableGroupSheet. The tree is built
' by FillTaxYear, then GenerateTreeview, GenerateParentnode and GenerateChildnode, and a change of
' year rebuilds it once blFill is set. Add, edit and delete refresh each group's bounds from its
' workbook name, rewrite the sheet through CreateRepeatableTemplate and WriteToExcelFile, and
' refill the list box. The list box text serves as the key that edit, delete and selection compare
' against group names.
Imports Microsoft.Office.Core
Imports System.Windows.Forms
Imports Add_Ins_Helper
Imports Add_Ins_Helper.AddInsSupport
Imports Microsoft.Office.Tools.Excel
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports System.Collections.Generic
Imports System.Linq

Public Class ucFormFieldData


#Region "Initialise Variables"

    ''' <summary>
    ''' Library object whose LoadLibrary is called by RefreshEditor whenever a reload is requested.
    ''' </summary>
    Private objTemplate As New Add_Ins_Helper.cLibrary  'stores a defined macro based on the button clicked
    ''' <summary>
    ''' Tag of the tree node last seen by CreateDisplayField. DataDisplay and the Copy Field item
    ''' wrap it as LB("tag"). It keeps its earlier value when the selected node's tag is empty.
    ''' </summary>
    Private strSelected As String
    Public blflag1 As Boolean = False
    ''' <summary>
    ''' When True, the next DataDisplay call writes nothing to the cell and resets this flag to
    ''' False, so exactly one insertion is skipped.
    ''' </summary>
    Public blflag As Boolean = False
    ''' <summary>
    ''' One context menu instance, with the Insert Field and Copy Field items below, is shared by
    ''' every field leaf node that GenerateChildnode creates.
    ''' </summary>
    Dim rcmInsertField As New RadContextMenu()
    Dim rmiInsertField As New RadMenuItem()
    Dim rmiCopyField As New RadMenuItem()
    ''' <summary>
    ''' blDisplay and blCopy are reset to False by a right mouse-down on a tree node. Each is set
    ''' True after its menu handler acts once, so repeated MouseDown firings before the next
    ''' right-click do nothing.
    ''' </summary>
    Public blDisplay As Boolean
    Public blCopy As Boolean
    ''' <summary>
    ''' Result of PopulateForms. GenerateTreeview reads tables 0 to 3 as tax current year, tax prior
    ''' year, transcript current year and transcript prior year, and GenerateParentnode queries the
    ''' same tables again by FaxFormID to get each form's fields.
    ''' </summary>
    Private dsFaxForm As New DataSet
    ''' <summary>
    ''' Shows the ToolTipText of the node under the mouse. It is set in rtvFormFields_NodeMouseMove.
    ''' </summary>
    Private tooltip1 As New ToolTip()
#End Region

    Dim syncl As New Object
    ''' <summary>
    ''' Guards txtSearch_TextChanged against running inside itself. It is False while a pass is in
    ''' progress and is set back to True when the pass ends.
    ''' </summary>
    Dim blsearch As Boolean = True
    ''' <summary>
    ''' False while OptTaxyear is being bound, so OptTaxyear_SelectedIndexChanged does not rebuild
    ''' the tree for selections made during binding.
    ''' </summary>
    Dim blFill As Boolean = False
    ''' <summary>
    ''' Shared by all instances. It grows by one slot per match, and the last slot is always the
    ''' empty spare for the next match. Example: it starts at length 1; after two matches it has
    ''' length 3 with slots 0 and 1 filled; dropping the spare leaves 2 entries for autocomplete.
    ''' </summary>
    Private Shared strAutocompletion(0) As String

#Region "Initialise Function"

    ''' <summary>
    ''' Opens the group dialog modally. Edit and Delete are disabled first because no group will be
    ''' selected afterwards. The sheet is written only when the dialog's Result is not Nothing,
    ''' while AddToList runs in both cases.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim strResult As String
        Dim rfAddForm As frmRepeatableGroup
        Try

            rfAddForm = New frmRepeatableGroup
            btn_Delete.Enabled = False
            btnEdit.Enabled = False
            rfAddForm.ShowDialog()
            strResult = rfAddForm.Result
            ' Result is read before Dispose, because the form is no longer usable after it is
            ' disposed.
            rfAddForm.Dispose()
            If Not strResult Is Nothing Then
                CreateRepeatableGroupSheet()

            End If
            rfAddForm = Nothing
            AddToList() ' To display the repetable group added.

        Catch exp As Exception
            ' When IsValidUrl reports no connectivity, the network-failure window is shown instead
            ' of logging the error and showing a message, and the handler ends there.
            If Not Me.CommonFnct.IsValidUrl Then   ' check network connectivity
                Me.CommonFnct.NetworkFailedWindow()
                Exit Sub
            End If
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            MsgBox(exp.Message.ToString())

        Finally
        End Try
    End Sub

    ''' <summary>
    ''' First refreshes every group's Range, SheetName and bounding rows and columns from the
    ''' workbook name it points to, so the dialog sees the range's current position even if cells
    ''' were moved. It then finds the selected group, selects its range and opens the dialog
    ''' pre-filled. The sheet is rewritten whatever the dialog returns.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim OldName As String

        Try
            Dim SplitList() As String
            Dim name As Microsoft.Office.Interop.Excel.Name
            Dim tempOldName As String
            tempOldName = ""
            For Each objList As Add_Ins_Helper.RepeatableGroup In Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup
                name = Globals.ThisAddIn.Application.Names.Item(objList.Name)
                Dim rangeValue As String = name.RefersTo.ToString()
                ' Example: RefersTo "='Sheet 1'!$B$3:$D$7" splits on "!" into "='Sheet 1'" and
                ' "$B$3:$D$7". This gives Range "B3:D7" after the dollar signs are stripped, and
                ' SheetName "Sheet 1" after the equals sign and quotes are stripped.
                SplitList = rangeValue.Split("!")
                objList.Range = SplitList(1).Replace("$", "")

                objList.SheetName = SplitList(0).Replace("=", "").Replace("'", "").Trim
                ' For "B3:D7" the loop sets startRow 3, startColumn 2, EndRow 7 and EndColumn 4. A
                ' single cell such as "B3" gives start and end both row 3, column 2. Only row and
                ' column numbers are read, so the sheet that resolves the address does not change
                ' them.
                Dim CellRanges() As String = objList.Range.Split(":")
                If CellRanges.Length > 1 Then
                    objList.startRow = Globals.ThisAddIn.Application.Range(CellRanges(0)).Row
                    objList.startColumn = Globals.ThisAddIn.Application.Range(CellRanges(0)).Column
                    objList.EndRow = Globals.ThisAddIn.Application.Range(CellRanges(1)).Row
                    objList.EndColumn = Globals.ThisAddIn.Application.Range(CellRanges(1)).Column
                Else
                    objList.startRow = Globals.ThisAddIn.Application.Range(CellRanges(0)).Row
                    objList.startColumn = Globals.ThisAddIn.Application.Range(CellRanges(0)).Column
                    objList.EndRow = Globals.ThisAddIn.Application.Range(CellRanges(0)).Row
                    objList.EndColumn = Globals.ThisAddIn.Application.Range(CellRanges(0)).Column
                End If
            Next
            Dim strComments As String
            Dim strRange As String
            Dim intOffset As Integer
            Dim strOrientation As String

            For Each objList As Add_Ins_Helper.RepeatableGroup In Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup
                ' The group is matched by the list box text, and Exit For takes the first match,
                ' so of two groups with the same name only the first is edited.
                If objList.Name = lstRepeatableGroup.Text Then
                    OldName = objList.Name
                    strComments = objList.Comments
                    intOffset = objList.Offset
                    strRange = objList.Range
                    strOrientation = objList.Orientation
                    goToRange(objList.Name)
                    tempOldName = objList.Name
                    Exit For
                End If
            Next
            Dim frmEdit As frmRepeatableGroup
            ' If no group matches the list text, OldName and strComments stay Nothing and
            ' intOffset stays 0, and the dialog opens with those values.
            frmEdit = New frmRepeatableGroup(OldName, strComments, strRange, intOffset, strOrientation)
            frmEdit.ShowDialog()
            Dim strResult As String = frmEdit.Result
            frmEdit.Dispose()
            If Not strResult Is Nothing Then
                If tempOldName <> strResult.ToString() Then
                End If
            End If

            Dim rg As Microsoft.Office.Interop.Excel.Range
            ' The used range is cleared before the header and rows are written again. Without
            ' this, rows of groups that were renamed or dropped would remain below the new last
            ' row. The sheet must already exist, otherwise the lookup throws and the catch reports
            ' the error.
            rg = Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets("RepeatableGroupSheet").UsedRange
            rg.Clear()
            CreateRepeatableTemplate(Globals.ThisAddIn.Application.Worksheets("RepeatableGroupSheet"))
            WriteToExcelFile(Globals.ThisAddIn.Application.Worksheets("RepeatableGroupSheet"))
            frmEdit = Nothing
            AddToList()
            lstRepeatableGroup.SelectedItem = strResult
            btnEdit.Enabled = False
            btn_Delete.Enabled = False
            ' Called directly so the labels and the Excel selection reflect the group as reloaded.
            ' It enables Edit and Delete again after the two lines above disabled them.
            ListBox1_SelectedIndexChanged(sender, e)
        Catch exp As Exception
            If Not Me.CommonFnct.IsValidUrl Then   ' check network connectivity
                Me.CommonFnct.NetworkFailedWindow()
                Exit Sub
            End If
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            MsgBox(exp.Message.ToString())

        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Removes each group whose name equals the list text from the list box and from the active
    ''' sheet's VSTO control collection. The last such group is then removed from the shared list,
    ''' and the sheet is rewritten from what remains.
    ''' </summary>
    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        Try
            Dim workSheet As Microsoft.Office.Interop.Excel.Worksheet = Globals.ThisAddIn.Application.ActiveWorkbook.ActiveSheet

            ' The VSTO wrapper of the active worksheet is needed to reach its Controls collection,
            ' where the group's control is removed by name.
            Dim doc As Microsoft.Office.Tools.Excel.Worksheet = Globals.Factory.GetVstoObject(workSheet)
            Dim deleteList As RepeatableGroup
            Dim seon As Integer
            seon = TemplateDesignerData.arrrepeatablegroup.Count

            For Each objList As Add_Ins_Helper.RepeatableGroup In Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup
                If objList.Name = lstRepeatableGroup.Text Then
                    lstRepeatableGroup.Items.Remove(objList.Name)
                    deleteList = objList
                    doc.Controls.Remove(objList.Name)
                End If
            Next
            ' The removal happens after the loop so that the collection being enumerated does not
            ' change during the For Each.
            Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup.Remove(deleteList)
            Dim rg As Microsoft.Office.Interop.Excel.Range
            rg = Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets("RepeatableGroupSheet").UsedRange
            rg.Clear()
            CreateRepeatableTemplate(Globals.ThisAddIn.Application.Worksheets("RepeatableGroupSheet"))
            WriteToExcelFile(Globals.ThisAddIn.Application.Worksheets("RepeatableGroupSheet"))
            ' Clears the detail labels and, when no groups are left, hides the header and detail
            ' panels.
            ClearControl()
        Catch exp As Exception
            If Not Me.CommonFnct.IsValidUrl Then   ' check network connectivity
                Me.CommonFnct.NetworkFailedWindow()
                Exit Sub
            End If
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            MsgBox(exp.Message.ToString())

        Finally
        End Try

    End Sub
    ' Purpose - It displays repeatable group in the window.
    Private Sub AddToList()
        ' Rebuilds the list box from the shared group list. It first refreshes each group's Range
        ' and bounds from its workbook name, in the same way as btnEdit_Click, but leaves
        ' SheetName as it was.
        Try
            If lstRepeatableGroup.Items.Count > 0 Then
                lstRepeatableGroup.Items.Clear()
            End If
            Dim SplitList() As String
            Dim name As Microsoft.Office.Interop.Excel.Name
            For Each objList As Add_Ins_Helper.RepeatableGroup In Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup
                name = Globals.ThisAddIn.Application.Names.Item(objList.Name)
                Dim rangeValue As String = name.RefersTo.ToString()
                SplitList = rangeValue.Split("!")
                objList.Range = SplitList(1).Replace("$", "")
                Dim CellRanges() As String = objList.Range.Split(":")
                If CellRanges.Length > 1 Then
                    objList.startRow = Globals.ThisAddIn.Application.Range(CellRanges(0)).Row
                    objList.startColumn = Globals.ThisAddIn.Application.Range(CellRanges(0)).Column
                    objList.EndRow = Globals.ThisAddIn.Application.Range(CellRanges(1)).Row
                    objList.EndColumn = Globals.ThisAddIn.Application.Range(CellRanges(1)).Column
                Else
                    objList.startRow = Globals.ThisAddIn.Application.Range(CellRanges(0)).Row
                    objList.startColumn = Globals.ThisAddIn.Application.Range(CellRanges(0)).Column
                    objList.EndRow = Globals.ThisAddIn.Application.Range(CellRanges(0)).Row
                    objList.EndColumn = Globals.ThisAddIn.Application.Range(CellRanges(0)).Column
                End If
            Next

            ' The header panel and labels are made visible inside the loop, so an empty group list
            ' leaves their visibility unchanged.
            For Each objList As RepeatableGroup In TemplateDesignerData.arrrepeatablegroup
                lstRepeatableGroup.Items.Add(objList.Name)
                Panel1.Visible = True
                RadLabel9.Visible = True
                RadLabel3.Visible = True
                RadLabel1.Visible = True
                RadLabel4.Visible = True
                RadLabel5.Visible = True
            Next

        Catch exp As Exception
            If Not Me.CommonFnct.IsValidUrl Then   ' check network connectivity
                Me.CommonFnct.NetworkFailedWindow()
                Exit Sub
            End If
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            MsgBox(exp.Message.ToString())

        Finally
        End Try
    End Sub
    'It clears the data 
    Private Sub ClearControl()
        Try
            ' Labels are set to a single space rather than emptied.
            lblGrName.Text = " "
            lblGrOffset.Text = " "
            lblGrRange.Text = " "
            lblGrOrientation.Text = " "
            lblGrComments.Text = " "
            btnEdit.Enabled = False
            btn_Delete.Enabled = False

            ' Panels are hidden only when the list is now empty. Otherwise they stay visible for
            ' the next selection.
            If lstRepeatableGroup.Items.Count = 0 Then
                Panel1.Visible = False
                RadLabel9.Visible = False
                RadLabel3.Visible = False
                RadLabel1.Visible = False
                RadLabel4.Visible = False
                RadLabel5.Visible = False
                Panel2.Visible = False
                Panel3.Visible = False
                Panel4.Visible = False
                Panel5.Visible = False
                Panel6.Visible = False
                lblGrName.Visible = False
                lblGrOffset.Visible = False
                lblGrRange.Visible = False
                lblGrOrientation.Visible = False
                lblGrComments.Visible = False

            End If

        Catch exp As Exception
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            MsgBox(exp.Message.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Each time the control gains focus, the direct child text and list boxes are cleared and the
    ''' library is reloaded.
    ''' </summary>
    Private Sub ucFormFieldData_GotFocus(sender As System.Object, e As System.EventArgs) Handles MyBase.GotFocus
        Try
            RefreshEditor(True)
        Catch exp As Exception
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            MsgBox(exp.Message.ToString())
        End Try
    End Sub

    Private Sub ucFormFieldData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The Load handler returns at once, so nothing is initialised here. Loading happens
        ' through the public Load and Fill methods.
        Exit Sub
    End Sub

    Public Sub SetFormHeight()
        ' Sets the control's height to the full height of the primary screen, not of its working
        ' area.
        Me.Height = Screen.PrimaryScreen.Bounds.Height
    End Sub

    ''' <summary>
    ''' Refills the list box from the shared groups, switches to the first tab and resets the
    ''' editor. It hides the header when there are no groups and disables Edit and Delete, because
    ''' nothing is selected after the refill.
    ''' </summary>
    Public Sub LoadFormFieldData()

        Try
            lstRepeatableGroup.Items.Clear()
            For Each objList As RepeatableGroup In TemplateDesignerData.arrrepeatablegroup
                lstRepeatableGroup.Items.Add(objList.Name)
                Panel1.Visible = True
                RadLabel9.Visible = True
            Next
            RadTabStrip1.SelectItem(TabItem1)
            RefreshEditor(True)
            If lstRepeatableGroup.Items.Count = 0 Then
                Panel1.Visible = False
                RadLabel9.Visible = False
            End If
            btn_Delete.Enabled = False
            btnEdit.Enabled = False
        Catch exp As Exception
            If Not Me.CommonFnct.IsValidUrl Then   ' check network connectivity
                Me.CommonFnct.NetworkFailedWindow()
                Exit Sub
            End If
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            MsgBox(exp.Message.ToString())
        Finally
        End Try
    End Sub
    Public Sub FillTaxYear()
        ' GetInstance returns an Object, so GetTaxYear and PopulateForms are resolved by late
        ' binding at run time.
        Dim objws As Object = AddInsSupport.GetInstance(ApplicationSettings.LoadWSUrl)
        blFill = False
        OptTaxyear.DataSource = objws.GetTaxYear(TemplateDesignerData.intAccountid).Tables(0)
        OptTaxyear.DisplayMember = "TaxYear"
        ' Both members use the TaxYear column, so SelectedValue is the year itself and is passed
        ' on as the Integer TaxYear. An empty list leaves SelectedValue as Nothing, which VB
        ' converts to 0.
        OptTaxyear.ValueMember = "TaxYear"
        ' Selects the second row the service returns, or the only row when just one comes back.
        OptTaxyear.SelectedIndex = Math.Min(1, OptTaxyear.Items.Count - 1)
        ' Changes to populate the loan Data
        GenerateFaxFormTreeView(OptTaxyear.SelectedValue, TemplateDesignerData.intAccountid)
        ' blFill is set only after the tree has been built, so later selections by the user
        ' trigger a rebuild.
        blFill = True
    End Sub

    ''' <summary>
    ''' Rebinds the year list like FillTaxYear but does not rebuild the tree. It always selects the
    ''' second row, so the service must return at least two years.
    ''' </summary>
    Public Sub ReFillTaxYear()
        Dim objws As Object = AddInsSupport.GetInstance(ApplicationSettings.LoadWSUrl)
        blFill = False
        OptTaxyear.DataSource = objws.GetTaxYear(TemplateDesignerData.intAccountid).Tables(0)
        OptTaxyear.DisplayMember = "TaxYear"
        OptTaxyear.ValueMember = "TaxYear"
        OptTaxyear.SelectedIndex = 1
        blFill = True
    End Sub

    ''' <summary>
    ''' Wraps GenerateTreeview and logs and shows any exception that escapes it.
    ''' </summary>
    Public Sub GenerateFaxFormTreeView(ByVal TaxYear As Integer, ByVal intAccountid As Integer)
        Try
            GenerateTreeview(TaxYear, intAccountid)

        Catch exp As Exception

            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            MsgBox(exp.Message.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Does the same list refill and reset as LoadFormFieldData, but without its own exception
    ''' handler, so errors reach the caller.
    ''' </summary>
    Public Sub ReLoadListGroupData()
        Dim loadListData As RepeatableGroup
        lstRepeatableGroup.Items.Clear()
        For Each loadListData In Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup
            lstRepeatableGroup.Items.Add(loadListData.Name)
            Panel1.Visible = True
            RadLabel9.Visible = True
        Next
        RadTabStrip1.SelectItem(TabItem1)
        RefreshEditor(True)
        If lstRepeatableGroup.Items.Count = 0 Then
            Panel1.Visible = False
            RadLabel9.Visible = False
        End If
        btn_Delete.Enabled = False
        btnEdit.Enabled = False
    End Sub

    ' purpose - clears the data in the repeatable group listbox
    Public Sub Clear()
        ' Empties only the list box. The shared group list and the sheet are left unchanged.
        lstRepeatableGroup.Items.Clear()
    End Sub


    ' Purpose - Reads the repeatable group sheet of the workbook into a data set.
    Private Function GetRepetableGroupData() As DataSet
        Try
            Dim ds As New DataSet()
            ' FullName is the path of the workbook file on disk, so only what was last saved is
            ' read, not unsaved changes.
            Dim str As String = Globals.ThisAddIn.Application.ActiveWorkbook.FullName
            ' With HDR=NO the header row written by CreateRepeatableTemplate comes back as the
            ' first data row. IMEX=1 makes the driver read columns of mixed type as text.
            Dim Constr As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + str + ";Extended Properties=" + "'Excel 12.0;HDR=NO;IMEX=1;'"
            Dim strQuery As String = "SELECT * FROM [RepeatableGroupSheet$]"
            Dim excelCon As New OleDb.OleDbConnection(Constr)
            Dim Dadp As New OleDb.OleDbDataAdapter(strQuery, excelCon)
            ' Fill opens and closes the connection itself. If anything throws, the catch runs and
            ' the function returns Nothing.
            Dadp.Fill(ds)
            GetRepetableGroupData = ds
        Catch exp As Exception
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            MsgBox(exp.Message.ToString())

        Finally
        End Try

    End Function


    ''' <summary>
    ''' Removes the previous highlight, then highlights nodes whose text exactly equals the search
    ''' box text.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            ClearNodesRecursive(Me.rtvFormFields)
            SelectNodesRecursive(txtSearch1.Text, Me.rtvFormFields)
        Catch exp As Exception
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            MsgBox(exp.Message.ToString())
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Walks rtvFormFields itself. It stops at the first yellow top-level node, and inside each
    ''' branch ClearChildren stops at the first yellow node it meets, which fits with one highlight
    ''' per branch.
    ''' </summary>
    Public Sub ClearNodesRecursive(ByVal Tv As RadTreeView)
        Try
            For Each tn As RadTreeNode In Me.rtvFormFields.Nodes

                If tn.BackColor = Color.Yellow Then
                    tn.BackColor = Color.White
                    Exit For
                End If

                If tn.Nodes.Count > 0 Then
                    For Each tc As RadTreeNode In tn.Nodes
                        ClearChildren(tc)
                    Next
                End If

            Next

        Catch exp As Exception
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            ' The exception is logged here and rethrown, so btnSearch_Click logs it a second time
            ' and shows the message.
            Throw exp

        End Try
    End Sub

    ''' <summary>
    ''' Compares text exactly and case-sensitively. A top-level match ends the whole search.
    ''' Otherwise every branch is searched and each match is highlighted, but not the nodes below
    ''' it. Example: "Current Year" highlights both the Tax Forms child and the Transcript child.
    ''' </summary>
    Public Sub SelectNodesRecursive(ByVal searchValue As String, ByVal Tv As RadTreeView)

        Try
            For Each tn As RadTreeNode In Me.rtvFormFields.Nodes

                If tn.Text = searchValue Then
                    tn.BackColor = Color.Yellow
                    tn.Expand()
                    ExpandNode(tn)
                    Exit For
                End If

                If tn.Nodes.Count > 0 Then
                    For Each tc As RadTreeNode In tn.Nodes
                        recurseChildren(tc, searchValue)
                    Next
                End If

            Next

        Catch exp As Exception
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            Throw exp

        End Try
    End Sub

    ''' <summary>
    ''' Clears the highlight from the first yellow node in this subtree and does not look below it.
    ''' </summary>
    Private Sub ClearChildren(ByVal tn As RadTreeNode)

        Try
            If tn.BackColor = Color.Yellow Then
                tn.BackColor = Color.White
                Exit Sub
            End If

            If tn.Nodes.Count > 0 Then
                For Each tc As RadTreeNode In tn.Nodes
                    ClearChildren(tc)
                Next
            End If

        Catch exp As Exception
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            Throw exp
        End Try
    End Sub

    ''' <summary>
    ''' Highlights a match, expands it and its ancestors, and stops descending that branch. Sibling
    ''' branches are still searched by the caller's loop.
    ''' </summary>
    Private Sub recurseChildren(ByVal tn As RadTreeNode, ByVal searchValue As String)

        Try
            If tn.Text = searchValue Then
                tn.BackColor = Color.Yellow
                tn.Expand()
                ExpandNode(tn)
                Exit Sub
            End If

            If tn.Nodes.Count > 0 Then
                For Each tc As RadTreeNode In tn.Nodes
                    recurseChildren(tc, searchValue)
                Next
            End If

        Catch exp As Exception
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            Throw exp
        End Try
    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only if wired elsewhere. It resets the editor and reloads
    ''' the library.
    ''' </summary>
    Private Sub btnShowData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefreshEditor(True)
    End Sub

    ''' <summary>
    ''' Shows the detail panels and enables Edit and Delete. It then re-reads the selected group's
    ''' range from its workbook name, fills the labels and selects that range in Excel.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstRepeatableGroup.SelectedIndexChanged
        Try
            btn_Delete.Enabled = True
            btnEdit.Enabled = True
            Panel2.Visible = True
            Panel3.Visible = True
            Panel4.Visible = True
            Panel5.Visible = True
            Panel6.Visible = True

            lblGrName.Visible = True
            lblGrOffset.Visible = True
            lblGrRange.Visible = True
            lblGrOrientation.Visible = True
            lblGrComments.Visible = True
            Dim SplitList() As String
            Dim name As Microsoft.Office.Interop.Excel.Name
            For Each objList As Add_Ins_Helper.RepeatableGroup In Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup

                If objList.Name = lstRepeatableGroup.Text Then
                    name = Globals.ThisAddIn.Application.Names.Item(objList.Name)
                    Dim rangeValue As String = name.RefersTo.ToString()
                    SplitList = rangeValue.Split("!")
                    objList.Range = SplitList(1).Replace("$", "")
                    Dim CellRanges() As String = objList.Range.Split(":")
                    If CellRanges.Length > 1 Then
                        objList.startRow = Globals.ThisAddIn.Application.Range(CellRanges(0)).Row
                        objList.startColumn = Globals.ThisAddIn.Application.Range(CellRanges(0)).Column
                        objList.EndRow = Globals.ThisAddIn.Application.Range(CellRanges(1)).Row
                        objList.EndColumn = Globals.ThisAddIn.Application.Range(CellRanges(1)).Column
                    Else
                        objList.startRow = Globals.ThisAddIn.Application.Range(CellRanges(0)).Row
                        objList.startColumn = Globals.ThisAddIn.Application.Range(CellRanges(0)).Column
                        objList.EndRow = Globals.ThisAddIn.Application.Range(CellRanges(0)).Row
                        objList.EndColumn = Globals.ThisAddIn.Application.Range(CellRanges(0)).Column
                    End If
                    lblGrName.Text = objList.Name
                    ' Offset is assigned to Text through an implicit conversion to string.
                    lblGrOffset.Text = objList.Offset
                    lblGrRange.Text = objList.Range
                    lblGrOrientation.Text = objList.OrientationName
                    lblGrComments.Text = objList.Comments

                    goToRange(objList.Name)
                    Exit For
                End If
            Next
        Catch exp As Exception
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            MsgBox(exp.Message.ToString())
        Finally
        End Try
    End Sub
#End Region

#Region "Functions for Fields Tab"

    ''' <summary>
    ''' Builds a fixed skeleton: Tax Forms and Transcript (Beta), each with Current Year and Prior
    ''' Year below it. The four year nodes are then filled from the four tables that PopulateForms
    ''' returns. faxCodeList collects node texts for search autocomplete.
    ''' </summary>
    Public Sub GenerateTreeview(ByVal TaxYear As Integer, ByVal intAccountid As Integer)
        Try
            Dim objws As Object = AddInsSupport.GetInstance(ApplicationSettings.LoadWSUrl)
            Dim rtnTaxForms As New RadTreeNode("Tax Forms")
            Dim rtnTranscript As New RadTreeNode("Transcript (Beta)")
            Dim rtnCurrentYear As New RadTreeNode("Current Year")
            Dim rtnPriorYear As New RadTreeNode("Prior Year")
            Dim rtnTransCurrentYear As New RadTreeNode("Current Year")
            Dim rtnTransPriorYear As New RadTreeNode("Prior Year")
            Dim strColumns() As String

            rtvFormFields.Nodes.Clear()
            ' The autocomplete list is cleared with the tree, so a change of year does not pile up
            ' texts from earlier builds.
            faxCodeList.Clear()
            rtvFormFields.ShowItemToolTips = True
            ' An empty Tag marks a node as a category. CreateDisplayField and DataDisplay ignore
            ' such nodes, so nothing is inserted for them.
            rtnTaxForms.Tag = ""
            rtnCurrentYear.Tag = ""
            rtnPriorYear.Tag = ""

            rtvFormFields.Nodes.Add(rtnTaxForms)
            rtnTaxForms.Font = New Font("Verdana", 10, FontStyle.Regular)
            faxCodeList.Add(rtnTaxForms.Text)
            rtnTaxForms.AllowDrop = False

            rtvFormFields.Nodes.Add(rtnTranscript)
            faxCodeList.Add(rtnTranscript.Text)
            rtnTranscript.Font = New Font("Verdana", 10, FontStyle.Regular)
            rtnTranscript.AllowDrop = False

            rtnTaxForms.Nodes.Add(rtnCurrentYear)
            faxCodeList.Add(rtnCurrentYear.Text)
            rtnCurrentYear.Font = New Font("Verdana", 10, FontStyle.Regular)
            rtnCurrentYear.AllowDrop = False

            rtnTaxForms.Nodes.Add(rtnPriorYear)
            faxCodeList.Add(rtnPriorYear.Text)
            rtnPriorYear.Font = New Font("Verdana", 10, FontStyle.Regular)
            rtnPriorYear.AllowDrop = False

            rtnTranscript.Nodes.Add(rtnTransCurrentYear)
            rtnTransCurrentYear.Font = New Font("Verdana", 10, FontStyle.Regular)
            rtnTransCurrentYear.AllowDrop = False

            rtnTranscript.Nodes.Add(rtnTransPriorYear)
            rtnTransPriorYear.Font = New Font("Verdana", 10, FontStyle.Regular)
            rtnTransPriorYear.AllowDrop = False

            rtnTaxForms.Expand()
            rtnTranscript.Expand()

            Me.dsFaxForm = objws.PopulateForms(TaxYear, intAccountid)
            strColumns = New String() {"FaxFormID", "FAXFORMNAME"}
            ' ToTable(True, columns) returns distinct FaxFormID and FAXFORMNAME pairs. The source
            ' table has a row per field, so without this each form would appear once per field.
            GenerateParentnode(rtnCurrentYear, dsFaxForm.Tables(0).DefaultView.ToTable(True, strColumns), "Tax")
            GenerateParentnode(rtnPriorYear, dsFaxForm.Tables(1).DefaultView.ToTable(True, strColumns), "Tax")
            GenerateParentnode(rtnTransCurrentYear, dsFaxForm.Tables(2).DefaultView.ToTable(True, strColumns), "Transcript")
            GenerateParentnode(rtnTransPriorYear, dsFaxForm.Tables(3).DefaultView.ToTable(True, strColumns), "Transcript")

            rtnCurrentYear.Expand()
            rtnPriorYear.Expand()
            rtnTransCurrentYear.Expand()
            rtnTransPriorYear.Expand()
            ' Hands the collected node texts to the search box as its autocomplete list.
            AssignAutoCompleteMode()
        Catch exp As Exception
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            MsgBox(exp.Message.ToString())

        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Adds one node per distinct form, with column 1 as its name and column 0 as FaxFormID. The
    ''' table searched for that form's fields is chosen by strTrans and the parent's text. Example:
    ''' "Tax" under "Prior Year" queries Tables(1), and "Transcript" under "Current Year" queries
    ''' Tables(2).
    ''' </summary>
    Private Sub GenerateParentnode(ByVal rdParent As RadTreeNode, ByVal dtParentFormTable As DataTable, ByVal strTrans As String)
        Dim curDataRow As DataRow
        Try
            For Each curDataRow In dtParentFormTable.Rows
                Dim tn As New RadTreeNode
                Dim ToolTipTitle As String
                tn.Text = curDataRow(1).ToString()
                ' An empty Tag keeps form nodes from being inserted into cells. Only the field
                ' nodes below them carry codes.
                tn.Tag = ""
                ToolTipTitle = curDataRow(1).ToString()
                rdParent.Nodes.Add(tn)
                faxCodeList.Add(tn.Text)
                tn.Font = New System.Drawing.Font("Verdana", 9, System.Drawing.FontStyle.Regular)
                tn.AllowDrop = False
                Dim strQuery As String
                Dim dr() As DataRow

                If (strTrans = "Tax") Then
                    If (rdParent.Text = "Current Year") Then
                        strQuery = "FaxFormID='" & curDataRow(0) & "'"
                        dr = dsFaxForm.Tables(0).Select(strQuery)
                        GenerateChildnode(tn, dr)
                    Else
                        strQuery = "FaxFormID='" & curDataRow(0) & "'"
                        dr = dsFaxForm.Tables(1).Select(strQuery)
                        GenerateChildnode(tn, dr)
                    End If
                Else
                    If (rdParent.Text = "Current Year") Then
                        strQuery = "FaxFormID='" & curDataRow(0) & "'"
                        dr = dsFaxForm.Tables(2).Select(strQuery)
                        GenerateChildnode(tn, dr)
                    Else
                        strQuery = "FaxFormID='" & curDataRow(0) & "'"
                        dr = dsFaxForm.Tables(3).Select(strQuery)
                        GenerateChildnode(tn, dr)
                    End If
                End If
            Next

        Catch exp As Exception
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            MsgBox(exp.Message.ToString())

        Finally
        End Try

    End Sub


    ''' <summary>
    ''' Adds one node per row, labelled "Tax Year" plus the value in column 0. Each gets the
    ''' Tables(3) rows whose TaxYear equals that value as children.
    ''' </summary>
    Private Sub GenerateTranscripts(ByVal rdParent As RadTreeNode, ByVal dtParentFormTable As DataTable)

        Dim curDataRow As DataRow

        For Each curDataRow In dtParentFormTable.Rows

            Dim tn As New RadTreeNode
            tn.Text = "Tax Year " & curDataRow(0).ToString()
            rdParent.Nodes.Add(tn)
            tn.Font = New Font("Verdana", 9, FontStyle.Regular)
            GenerateTranscriptsChilds(tn, dsFaxForm.Tables(3), curDataRow(0).ToString)

        Next

    End Sub

    Private Sub GenerateTranscriptsChilds(ByVal rdParent As RadTreeNode, ByVal dtParentFormTable As DataTable, ByVal FilterYear As String)
        Dim curDataRow As DataRow
        Dim strQueryy As String
        Dim dr1() As DataRow
        strQueryy = "TaxYear= '" & FilterYear & "'"
        dr1 = dtParentFormTable.Select(strQueryy)

        For Each curDataRow In dr1
            Dim tn As New RadTreeNode
            ' The node text shows faxdwpcode and the tooltip shows faxdwpcodeyear, but the Tag,
            ' which is what gets inserted, is the plain faxdwpcode.
            tn.Text = curDataRow("faxfieldname").ToString().Trim() + " - " + curDataRow("faxdwpcode").ToString().Trim()
            tn.ToolTipText = curDataRow("faxfieldname").ToString().Trim() + " - " + curDataRow("faxdwpcodeyear").ToString().Trim()
            tn.Tag = curDataRow("faxdwpcode").ToString().Trim()
            rdParent.Nodes.Add(tn)
            tn.Font = New Font("Verdana", 9, FontStyle.Regular)
            tn.ExpandAll()

        Next

    End Sub

    ''' <summary>
    ''' Adds one field leaf per row, with faxdwpcodeyear as its Tag and the shared context menu
    ''' attached. It also records LB("tag") against FaxFormSetID in the shared dctFaxcodeid map, and
    ''' the first FaxFormSetID seen for a key is kept.
    ''' </summary>
    Private Sub GenerateChildnode(ByVal rdParentnode As RadTreeNode, ByVal drChildForm() As DataRow)
        Dim strQueryy As String
        Try
            For Each curDataRow As DataRow In drChildForm

                rcmInsertField.Items.AddRange(New RadItem() {rmiInsertField})
                rcmInsertField.Items.AddRange(New RadItem() {rmiCopyField})
                ' Any earlier attachment is removed first, so each handler is attached once on the
                ' one shared menu. blDisplay and blCopy let only the first call act.
                RemoveHandler rmiInsertField.MouseDown, AddressOf rmiInsertField_MouseDown
                RemoveHandler rmiCopyField.MouseDown, AddressOf rmiCopyField_MouseDown
                AddHandler rmiInsertField.MouseDown, AddressOf rmiInsertField_MouseDown
                AddHandler rmiCopyField.MouseDown, AddressOf rmiCopyField_MouseDown
                rmiInsertField.Text = "Insert Field"
                rmiCopyField.Text = "Copy Field"

                Dim tn As New RadTreeNode

                tn.Text = curDataRow("faxfieldname").ToString().Trim() + " - " + curDataRow("faxdwpcodeyear").ToString().Trim()
                tn.ToolTipText = curDataRow("faxfieldname").ToString().Trim() + " - " + curDataRow("faxdwpcodeyear").ToString().Trim()
                tn.Tag = curDataRow("faxdwpcodeyear").ToString().Trim()
                ' Every leaf gets the same menu instance. The menu handlers read the tree's
                ' selected node, not the node the menu was opened from.
                tn.ContextMenu = rcmInsertField
                ' Chr(34) is a double quote, so a tag T produces the key LB("T"), the same text
                ' that DataDisplay writes into cells.
                strQueryy = "LB(" & Chr(34).ToString() & curDataRow("faxdwpcodeyear").ToString().Trim() & Chr(34).ToString & ")"
                If Not TemplateDesignerData.dctFaxcodeid.ContainsKey(strQueryy) Then
                    ' Convert.ToInt16 throws for values outside the Int16 range. The catch below
                    ' then stops the rest of this form's rows.
                    TemplateDesignerData.dctFaxcodeid.Add(strQueryy, Convert.ToInt16(curDataRow("FaxFormSetID")))
                End If

                rdParentnode.Nodes.Add(tn)
                faxCodeList.Add(tn.Text)
                tn.Font = New Font("Verdana", 9, FontStyle.Regular)
                tn.AllowDrop = False
                tn.ExpandAll()
            Next

        Catch exp As Exception
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            MsgBox(exp.Message.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' Catches only SqlException, so other exceptions reach the caller. The Finally block disposes
    ''' both local data objects in every case.
    ''' </summary>
    Public Sub generateFormTree(ByVal currentyearNode As RadTreeNode, ByVal tagText As String)
        Dim objws As Object = AddInsSupport.GetInstance(ApplicationSettings.LoadWSUrl)
        Dim dtParentForm As New DataTable()
        Dim ds As New DataSet()
        Dim dsChildForm As New DataTable()

        Try

            For Each drow As DataRow In ds.Tables(0).Rows
                Dim tn As New RadTreeNode
                tn.Text = drow("FormName").ToString()
                tn.Tag = ""
                Dim strForm As String = drow("FormName").ToString()
                tn.Collapse()
                currentyearNode.Nodes.Add(tn)
                generateChildFormInfo(tn, strForm, dsChildForm, tagText)
            Next
        Catch ex As SqlClient.SqlException
            MsgBox("Error: " & ex.ToString)
        Finally
            ds.Dispose()
            dsChildForm.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Filters the table to rows for FormName, sorted by FormName. Each row gets a leaf whose Tag
    ''' is FaxDWPCode followed by tagText, and the map entry takes the seventh column as its Int16
    ''' value.
    ''' </summary>
    Public Sub generateChildFormInfo(ByVal parent As RadTreeNode, ByVal FormName As String, ByVal dt As DataTable, ByVal tagText As String)
        Dim view As New DataView(dt, "FormName ='" + FormName + "'", "FormName", DataViewRowState.CurrentRows)

        For Each drow As DataRowView In view
            rcmInsertField.Items.AddRange(New RadItem() {rmiInsertField})
            rcmInsertField.Items.AddRange(New RadItem() {rmiCopyField})
            AddHandler rmiInsertField.MouseDown, AddressOf rmiInsertField_MouseDown
            AddHandler rmiCopyField.MouseDown, AddressOf rmiCopyField_MouseDown
            rmiInsertField.Text = "Insert Field"
            rmiCopyField.Text = "Copy Field"
            Dim tn As New RadTreeNode
            tn.Text = drow("Description").ToString().Trim() + " - " + drow("FaxDWPCode").ToString().Trim() + (tagText)
            tn.Tag = drow("FaxDWPCode").ToString() + tagText
            tn.ContextMenu = rcmInsertField
            Dim TagText1 As String = "LB(" & Chr(34).ToString() & drow("FaxDWPCode").ToString() & tagText & Chr(34).ToString & ")"
            ' Add is used without a ContainsKey check, so a key already in the map is not skipped
            ' here, unlike in GenerateChildnode.
            TemplateDesignerData.dctFaxcodeid.Add(TagText1, Convert.ToInt16(drow(6)))
            parent.Nodes.Add(tn)
            tn.ExpandAll()
        Next
    End Sub
    Private Sub rtvFormFields_NodeMouseClick(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.RadTreeViewEventArgs) Handles rtvFormFields.NodeMouseClick
    End Sub

    Private Sub rtvFormFields_NodeMouseDown(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.RadTreeViewMouseEventArgs) Handles rtvFormFields.NodeMouseDown
        Try
            ' A double left-click inserts the selected field straight into the active cell. A
            ' right-click only resets the once-only menu flags before the context menu opens.
            If e.OriginalEventArgs.Button = System.Windows.Forms.MouseButtons.Left And e.OriginalEventArgs.Clicks = 2 Then

                ' dragTriggered is cleared before inserting, in the same way as the Insert Field
                ' menu path does.
                Globals.ThisAddIn.dragTriggered = False
                DataDisplay()

            ElseIf e.OriginalEventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
                Try
                    blDisplay = False
                    blCopy = False
                Catch exp As Exception
                    Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
                    MsgBox(exp.Message.ToString())
                End Try

            End If
        Catch exp As Exception
            ' Any other failure, including one inside DataDisplay, ends up here and shows a fixed
            ' message without logging.
            MsgBox("The information could not be added to the document")
        End Try
    End Sub

    Private Sub rtvFormFields_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub

    Private Sub rmiInsertField_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs)


        Try
            ' Acts only once per right-click. blDisplay is cleared again by the next right
            ' mouse-down on a node.
            If (Not blDisplay) Then
                Globals.ThisAddIn.dragTriggered = False
                DataDisplay()
                blDisplay = True
            End If
        Catch exp As Exception
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            MsgBox(exp.Message.ToString())
        End Try
    End Sub
    Private Sub rmiCopyField_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            If (Not blCopy) Then
                CreateDisplayField()
                ' Puts the reference on the clipboard as plain text in the same LB("tag") form
                ' that DataDisplay writes.
                Clipboard.SetData(DataFormats.Text, ("LB(" & Chr(34).ToString() & strSelected & Chr(34).ToString & ")"))
                blCopy = True
            End If
        Catch exp As Exception
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            MsgBox(exp.Message.ToString())
        End Try

    End Sub
    ' Purpose - It displays the data in the active cell.
    Private Sub DataDisplay()
        ' Category and form nodes have an empty Tag and are skipped. A SelectedNode of Nothing
        ' makes this line throw, so a field must be selected first.
        If (Me.rtvFormFields.SelectedNode.Tag <> "") Then
            CreateDisplayField()
            Dim excelCell As Microsoft.Office.Interop.Excel.Range = Globals.ThisAddIn.Application.ActiveCell

            If Not blflag Then
                ' The interop Value property takes an optional data-type argument, so Missing is
                ' passed to read the default value.
                If excelCell.Value(System.Reflection.Missing.Value) IsNot Nothing Then
                    ' Appends to what the cell already holds. Example: a cell holding LB("A") with
                    ' selected tag B becomes LB("A")+LB("B"), and an empty cell becomes just
                    ' LB("B").
                    excelCell.Value = excelCell.Value(System.Reflection.Missing.Value) & "" & "+" & "" & "LB(" & "" & Chr(34).ToString() & strSelected & Chr(34).ToString & "" & ")"
                Else
                    excelCell.Value = "LB(" & Chr(34).ToString() & strSelected & Chr(34).ToString() & ")"
                End If
            Else
                blflag = False
            End If

        End If

    End Sub
    ' Purpose - It creates the selected field name based on the field selected.
    Private Sub CreateDisplayField()
        If (Me.rtvFormFields.SelectedNode.Tag <> "") Then
            ' The Tag is copied only when it is not empty, so strSelected keeps the previous field
            ' otherwise.
            strSelected = CType(Me.rtvFormFields.SelectedNode.Tag, String)
        End If
    End Sub
    ' Purpose - It recursively searches the tree nodes for the search text.
    Private Sub FindRecursive(ByVal treeNode As RadTreeNode, ByVal blflag As Boolean)
        ' Runs in one of two modes. With blflag False it collects every node whose text contains
        ' the search text, ignoring case, into strAutocompletion. With True it highlights exact
        ' matches and expands their ancestors. Each node visited is reset to white first, and an
        ' empty search text does nothing.
        Try
            If Not Me.txtSearch.Text.Trim = "" Then
                For Each tn As RadTreeNode In treeNode.Nodes
                    tn.BackColor = Color.White
                    If Not blflag Then
                        If tn.Text.ToUpper.Contains(Me.txtSearch.Text.ToUpper) Then
                            ' The match fills the spare last slot, and the resize then adds a new
                            ' empty spare.
                            strAutocompletion(strAutocompletion.Length() - 1) = tn.Text
                            Array.Resize(strAutocompletion, strAutocompletion.Length() + 1)
                        End If
                    End If
                    If blflag Then
                        If tn.Text = Me.txtSearch.Text Then
                            tn.BackColor = System.Drawing.Color.Yellow
                            ExpandNode(tn)
                            ' tn always has a parent here, because only children of the passed
                            ' node are visited. For the same reason the top-level nodes passed in
                            ' by callers are never matched themselves.
                            tn.Parent.Expanded = True
                        Else
                            tn.BackColor = Color.White
                        End If
                    End If

                    FindRecursive(tn, blflag)
                Next
            End If
        Catch ex As Exception
            Me.CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Expands every ancestor up to the root by recursion on Parent. The node itself is not
    ''' expanded, which is why callers that want it open call Expand separately.
    ''' </summary>
    Private Sub ExpandNode(ByVal treeNode As RadTreeNode)
        Try
            If Not treeNode.Parent Is Nothing Then
                treeNode.Parent.Expanded = True
                ExpandNode(treeNode.Parent)
            Else
                Exit Sub
            End If
        Catch ex As Exception
            Me.CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Resets the colour of all descendants of the passed node but not of the node itself.
    ''' </summary>
    Private Sub ClearRecursive(ByVal treeNode As RadTreeNode)
        Try
            For Each tn As RadTreeNode In treeNode.Nodes
                tn.BackColor = Color.White
                ClearRecursive(tn)
            Next
        Catch ex As Exception
            Me.CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString())
        End Try
    End Sub

    ' Purpose - It checks the cell and it displays the fields in the message box

    Public Sub checkCell()
        ' Shows the active cell's value in a message box and does nothing when the cell is empty.
        Dim rg As Microsoft.Office.Interop.Excel.Range
        rg = Globals.ThisAddIn.Application.ActiveCell()
        If Microsoft.VisualBasic.IsNothing(rg.Value(System.Reflection.Missing.Value)) Then
            Exit Sub
        Else
            MsgBox(rg.Value(System.Reflection.Missing.Value).ToString())
        End If
    End Sub
    Private Sub rtvFormFields_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub Worksheet_Change(ByVal Target As Microsoft.Office.Interop.Excel.Range)

        Target = Globals.ThisAddIn.Application.ActiveWorkbook.ActiveSheet.cells

    End Sub

    ' Purpose - It goes to a particular range
    Public Sub goToRange(ByVal StrName As String)
        ' Application.Goto with a workbook name selects the range that the name refers to and
        ' activates its sheet. An unknown name throws and is reported by the catch.
        Try

            Globals.ThisAddIn.Application.Goto("" & StrName & "")
        Catch exp As Exception
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            MsgBox(exp.Message.ToString())

        Finally
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Clears only TextBox and ListBox controls that are direct children of this control. Controls
    ''' inside panels or tabs are not visited. The library is reloaded when asked.
    ''' </summary>
    Public Sub RefreshEditor(Optional ByVal _ReLoadLibrary As Boolean = False)
        For Each c As Control In Me.Controls
            If TypeOf (c) Is TextBox Or TypeOf (c) Is ListBox Then
                c.Text = String.Empty
            End If
        Next

        If _ReLoadLibrary Then objTemplate.LoadLibrary()
    End Sub

#Region "Repeatable Group Code"

    ' Purpose - It check whether the repeatabel Group sheet exists in the workbook, else calls to create repeatable group.
    Public Sub CreateRepeatableGroupSheet()
        ' When the sheet is missing it is created, named, given its header and hidden before the
        ' rows are written. When it exists, only the rows are written and the header already there
        ' is kept.
        Dim ShtName As String
        Try
            ShtName = "RepeatableGroupSheet"
            If Not SheetExists() Then
                ' Worksheets.Add makes the new sheet active, so the name is set on it straight
                ' away. It is then hidden, after the header has been written.
                Globals.ThisAddIn.Application.Worksheets.Add.Name = ShtName
                CreateRepeatableTemplate(Globals.ThisAddIn.Application.Worksheets(ShtName))
                Globals.ThisAddIn.Application.Worksheets(ShtName).visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetHidden

                WriteToExcelFile(Globals.ThisAddIn.Application.Worksheets(ShtName))
            Else

                WriteToExcelFile(Globals.ThisAddIn.Application.Worksheets(ShtName))
            End If
        Catch exp As Exception
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            MsgBox(exp.Message.ToString())

        Finally
        End Try
    End Sub

    ' Purpose - It returns the true when a repeatable group sheet is found.
    Public Function SheetExists() As Boolean
        Dim ShtName As String

        ShtName = "RepeatableGroupSheet"
        ' Looking up a sheet that does not exist raises an error, which On Error Resume Next turns
        ' into a non-zero Err.Number. The check below uses this to return False.
        On Error Resume Next
        ShtName = Globals.ThisAddIn.Application.Worksheets(ShtName).Name

        If Err.Number = 0 Then
            SheetExists = True
        Else
            Err.Clear()
            SheetExists = False
        End If
    End Function

    ' Purpose - It writes the header row of the repeatable group sheet.
    Public Sub CreateRepeatableTemplate(ByVal xlWorkSheet As Microsoft.Office.Interop.Excel.Worksheet)
        Try
            ' Header columns 1 to 7 are written, but the colour and bold formatting below cover
            ' only A to F, so the FaxFormID header in G stays plain.
            xlWorkSheet.Cells(1, 1) = "Repeatable Group Name"
            xlWorkSheet.Cells(1, 2) = "Comments"
            xlWorkSheet.Cells(1, 3) = "Range"
            xlWorkSheet.Cells(1, 4) = "Offset"
            xlWorkSheet.Cells(1, 5) = "Orientation"
            xlWorkSheet.Cells(1, 6) = "SheetName"
            xlWorkSheet.Cells(1, 7) = "FaxFormID"

            xlWorkSheet.Range("$A1").Font.Color = Color.Navy
            xlWorkSheet.Range("$B1").Font.Color = Color.Navy
            xlWorkSheet.Range("$C1").Font.Color = Color.Navy
            xlWorkSheet.Range("$D1").Font.Color = Color.Navy
            xlWorkSheet.Range("$E1").Font.Color = Color.Navy
            xlWorkSheet.Range("$F1").Font.Color = Color.Navy

            xlWorkSheet.Range("$A1").Font.Bold = True
            xlWorkSheet.Range("$B1").Font.Bold = True
            xlWorkSheet.Range("$C1").Font.Bold = True
            xlWorkSheet.Range("$D1").Font.Bold = True
            xlWorkSheet.Range("$E1").Font.Bold = True
            xlWorkSheet.Range("$F1").Font.Bold = True

        Catch exp As Exception
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            MsgBox(exp.Message.ToString())
        End Try
    End Sub

    ' Purpose - It writes the repeatable groups to the repeatable group sheet.
    Public Sub WriteToExcelFile(ByVal xlWorkSheet As Microsoft.Office.Interop.Excel.Worksheet)
        Try
            ' Rows start at 2, under the header, in the order of the shared list. Rows below the
            ' last group are left as they are, so callers that shrink the list clear the used
            ' range first.
            Dim j As Integer = 2
            For Each objList As RepeatableGroup In TemplateDesignerData.arrrepeatablegroup

                xlWorkSheet.Cells(j, 1) = objList.Name
                xlWorkSheet.Cells(j, 2) = objList.Comments
                xlWorkSheet.Cells(j, 3) = objList.Range
                xlWorkSheet.Cells(j, 4) = objList.Offset
                xlWorkSheet.Cells(j, 5) = objList.OrientationName
                xlWorkSheet.Cells(j, 6) = objList.SheetName
                xlWorkSheet.Cells(j, 7) = objList.FaxFormID
                j = j + 1
            Next

        Catch exp As Exception
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            MsgBox(exp.Message.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Blanks rows 2 to intTotalRows + 1 in columns 1 to 6. Example: intTotalRows 3 clears rows 2
    ''' to 4, and the FaxFormID column 7 keeps its values.
    ''' </summary>
    Public Sub ClearRepetableGroupSheet(ByVal xlWorkSheet As Microsoft.Office.Interop.Excel.Worksheet, ByVal intTotalRows As Integer)
        Try
            intTotalRows = intTotalRows + 1
            For i As Integer = 2 To intTotalRows

                For j As Integer = 1 To 6
                    xlWorkSheet.Cells(i, j) = ""
                Next

            Next

        Catch exp As Exception
            Me.CommonFnct.WriteToErrorLog(exp.Message, exp.StackTrace, "GalleVik AddinsError")
            MsgBox(exp.Message.ToString())
        End Try
    End Sub
#End Region

    Private Sub TabItem2_ContentPanel_DragLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ucFormFieldData_DragLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.DragLeave
    End Sub

    Private Sub txtSearch_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub lstSearchFormField_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            ' The picked suggestion becomes the search text and the suggestion list is hidden.
            ' Highlights are then reset and exact matches highlighted.
            Me.txtSearch.Text = Me.lstSearchFormField.SelectedItem
            Me.lstSearchFormField.Visible = False
            Dim treeNodes As RadTreeNodeCollection = Me.rtvFormFields.Nodes
            For Each treeNode As RadTreeNode In treeNodes
                ClearRecursive(treeNode)
            Next
            For Each treeNode As RadTreeNode In treeNodes
                FindRecursive(treeNode, True)
            Next
        Catch ex As Exception
            Me.CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing while blsearch is False, so text changes made during a pass do not start
    ''' another one. A non-empty search first gathers substring matches into the autocomplete
    ''' source, then highlights exact matches. Exceptions are caught and ignored without logging.
    ''' </summary>
    Private Sub txtSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If blsearch Then
                blsearch = False
                If Not Me.txtSearch.Text.Trim = "" Then
                    Dim treeNodes As RadTreeNodeCollection = Me.rtvFormFields.Nodes
                    For Each treeNode As RadTreeNode In treeNodes
                        ClearRecursive(treeNode)
                    Next
                    For Each treeNode As RadTreeNode In treeNodes
                        FindRecursive(treeNode, False)
                        If Not Me.txtSearch.Text.Trim = "" Then
                            Me.txtSearch.AutoCompleteCustomSource.Clear()
                            ' Drops the empty spare slot so that only real matches reach the
                            ' autocomplete source.
                            Array.Resize(strAutocompletion, strAutocompletion.Length() - 1)
                            Me.txtSearch.AutoCompleteCustomSource.AddRange(strAutocompletion)
                            Me.txtSearch.AutoCompleteSource = AutoCompleteSource.CustomSource
                        End If
                    Next
                End If

                If Not Me.txtSearch.Text.Trim = "" Then
                    Dim treeNodes As RadTreeNodeCollection = Me.rtvFormFields.Nodes
                    For Each treeNode As RadTreeNode In treeNodes
                        ClearRecursive(treeNode)
                        FindRecursive(treeNode, True)
                    Next
                End If
            End If

            ' Reopens the guard so the next text change runs a new pass.
            blsearch = True
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Creates a new instance of the ucFormFieldData class
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Keeps the tree 20 pixels and the tab strip 10 pixels narrower than the control as it is
    ''' resized.
    ''' </summary>
    Private Sub ucFormFieldData_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.rtvFormFields.Width = Me.Width - 20
        RadTabStrip1.Width = Me.Width - 10
    End Sub

    Private Sub rtvFormFields_NodeExpandedChanged(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.RadTreeViewEventArgs)
        ' Copies the tree's horizontal scroll range to the control. It has no Handles clause, so
        ' it runs only if wired elsewhere.
        Me.HorizontalScroll.Maximum = Me.rtvFormFields.HorizontalScroll.Maximum
    End Sub

    ''' <summary>
    ''' Provides the error log, the connectivity check and the network-failure window used by the
    ''' handlers. Fields are initialised before the constructor body runs, whatever their position
    ''' in the class.
    ''' </summary>
    Private CommonFnct As New CommonFunction
    ''' <summary>
    ''' Declared without As, so the field is typed Object and holds a List(Of String). Its calls are
    ''' late-bound, because type inference applies only to local variables.
    ''' </summary>
    Dim faxCodeList = New List(Of String)

    Private Sub AssignAutoCompleteMode()
        Try
            ' Gives the search box the texts gathered by GenerateTreeview.
            txtSearch1.AutoCompleteList = faxCodeList
        Catch predictabilityEx As Exception
            CommonFnct.WriteToErrorLog(predictabilityEx.Message, predictabilityEx.StackTrace, "GalleVik AddinsError")
            MsgBox(predictabilityEx.Message.ToString())
        End Try

    End Sub

    Private Sub rtvFormFields_NodeMouseMove(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.RadTreeViewMouseEventArgs) Handles rtvFormFields.NodeMouseMove
        ' Updates the tooltip on each mouse move to the text of the node under the pointer.
        tooltip1.SetToolTip(rtvFormFields, e.Node.ToolTipText)
    End Sub

    Private Sub OptTaxyear_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptTaxyear.SelectedIndexChanged

        ' Rebuilds only after FillTaxYear or ReFillTaxYear has finished binding and a year is
        ' selected. Excel shows the wait cursor during the rebuild, and GenerateFaxFormTreeView
        ' catches its own errors, so the line that restores the cursor still runs.
        If blFill AndAlso OptTaxyear.SelectedIndex >= 0 Then
            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlWait
            ' Changes to populate the loan Data
            GenerateFaxFormTreeView(OptTaxyear.SelectedValue, TemplateDesignerData.intAccountid)
            Globals.ThisAddIn.Application.Cursor = Microsoft.Office.Interop.Excel.XlMousePointer.xlDefault
        End If
    End Sub
End Class

' Lets the user add or edit a repeatable group: a named block of cells on the active sheet with a
' comment, an orientation and an offset, stored in the shared
' TemplateDesignerData.arrrepeatablegroup list. Clicking Add validates the name, checks for
' overlap with other groups, and checks that all fields in the block belong to one tax form. Only
' then does it create a VSTO named range and add a RepeatableGroup built from the form fields.
' validateFormType must run before CreateRepetableGroupObject, because it sets intFaxFormid, which
' the group object stores. In edit mode the old group is taken out of the list while checks run
' and is put back on every failure path.
Imports Add_Ins_Helper.TemplateDesignerData
Imports Excel = Microsoft.Office.Interop.Excel

Public Class frmRepeatableGroup
    ''' <summary>
    ''' Helper instance built from the configured web-service URL; PopulateOrientation supplies a
    ''' DataSet whose first table fills the orientation combo in both constructors.
    ''' </summary>
    Private objgetOrientation As Object = Add_Ins_Helper.AddInsSupport.GetInstance(ApplicationSettings.LoadWSUrl)
    ''' <summary>
    ''' False for a new group, True for editing an existing one; btnAddName_Click branches on it.
    ''' </summary>
    Public blAddEditflag As Boolean
    ''' <summary>
    ''' Name the group had when edit mode opened, used to find and replace its list entry and
    ''' named-range control.
    ''' </summary>
    Private strOldGrName As String
    ''' <summary>
    ''' Fax form id shared by every recognised field in the range, written by validateFormType and
    ''' copied into the group by CreateRepetableGroupObject.
    ''' </summary>
    Public intFaxFormid As Integer
    ''' <summary>
    ''' Captured when the form is constructed; the handlers re-read the active sheet before use
    ''' because the user may switch sheets while the form is open.
    ''' </summary>
    Public NativeWorksheet As Microsoft.Office.Interop.Excel.Worksheet = Globals.ThisAddIn.Application.ActiveWorkbook.ActiveSheet
    Public worksheet As Microsoft.Office.Tools.Excel.Worksheet = Globals.Factory.GetVstoObject(Me.NativeWorksheet)
    Private CommonFnct As New CommonFunction
    Private formResult As String

    ''' <summary>
    ''' Add-mode constructor: fills the orientation list and preselects its first row.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.cmbOrientation.DataSource = objgetOrientation.PopulateOrientation.Tables(0)
        Me.cmbOrientation.DisplayMember = "OrientationName"
        Me.cmbOrientation.ValueMember = "OrientationShName"
        Me.cmbOrientation.SelectedIndex = 0
        Me.blAddEditflag = False
    End Sub
    ''' <summary>
    ''' Edit-mode constructor: prefills every field from the existing group and records its name in
    ''' strOldGrName. The offset arrives as text and is shown unchanged.
    ''' </summary>
    Public Sub New(ByVal strGroupName As String, ByVal strComment As String, ByVal strRange As String, ByVal intoffset As String, ByVal strorientationvalue As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.cmbOrientation.DataSource = objgetOrientation.PopulateOrientation.Tables(0)
        Me.cmbOrientation.DisplayMember = "OrientationName"
        Me.cmbOrientation.ValueMember = "OrientationShName"
        Me.txtName.Text = strGroupName
        strOldGrName = strGroupName
        Me.txtComment.Text = strComment
        Me.txtrange.Text = strRange
        Me.txtOffset.Text = intoffset
        Me.cmbOrientation.SelectedValue = strorientationvalue
        Me.blAddEditflag = True
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Builds a RepeatableGroup from the form fields and the active sheet. If anything throws, it
    ''' logs the error, shows it and returns Nothing. Example: "$B$3:$D$10" gives startRow 3,
    ''' startColumn 2, EndRow 10, EndColumn 4. A single address such as "$B$3" gives start and end
    ''' both 3 and 2.
    ''' </summary>
    Private Function CreateRepetableGroupObject()
        Dim objrepeatablegroup As New Add_Ins_Helper.RepeatableGroup
        Try
            Me.NativeWorksheet = Globals.ThisAddIn.Application.ActiveWorkbook.ActiveSheet
            Me.worksheet = Globals.Factory.GetVstoObject(Me.NativeWorksheet)

            objrepeatablegroup.SheetName = Globals.ThisAddIn.Application.ActiveSheet.Name
            objrepeatablegroup.RepeatableName = Trim(Me.txtName.Text)
            objrepeatablegroup.Comments = Trim(Me.txtComment.Text)
            objrepeatablegroup.Range = Trim(Me.txtrange.Text)
            ' An address without a colon is one cell, so the else branch uses the same cell for
            ' both corners.
            Dim arrsrange() As String = Me.txtrange.Text.Split(":")
            If arrsrange.Length > 1 Then
                objrepeatablegroup.startRow = Globals.ThisAddIn.Application.Range(arrsrange(0)).Row
                objrepeatablegroup.startColumn = Globals.ThisAddIn.Application.Range(arrsrange(0)).Column
                objrepeatablegroup.EndRow = Globals.ThisAddIn.Application.Range(arrsrange(1)).Row
                objrepeatablegroup.EndColumn = Globals.ThisAddIn.Application.Range(arrsrange(1)).Column
            Else
                objrepeatablegroup.startRow = Globals.ThisAddIn.Application.Range(arrsrange(0)).Row
                objrepeatablegroup.startColumn = Globals.ThisAddIn.Application.Range(arrsrange(0)).Column
                objrepeatablegroup.EndRow = Globals.ThisAddIn.Application.Range(arrsrange(0)).Row
                objrepeatablegroup.EndColumn = Globals.ThisAddIn.Application.Range(arrsrange(0)).Column
            End If

            ' Val stops at the first non-numeric character, so an empty box yields 0 and "12a"
            ' yields 12.
            objrepeatablegroup.Offset = Val(Trim(Me.txtOffset.Text))

            objrepeatablegroup.Orientation = Trim(Me.cmbOrientation.SelectedValue)

            objrepeatablegroup.OrientationName = Trim(Me.cmbOrientation.Text)

            ' Holds the id found by the validateFormType call that precedes this one.
            objrepeatablegroup.FaxFormID = intFaxFormid

            Return objrepeatablegroup


        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Visits every cell of the range row by row. Each non-empty value, trimmed and with spaces
    ''' removed, is looked up in dctFaxcodeid. The first hit sets intFaxFormid, and a later hit with
    ''' a different id returns False at once. Example: for A1:B2, if A1 maps to 7 and B2 maps to 9,
    ''' the scan stops at B2 with False. A range with no recognised fields returns True and leaves
    ''' intFaxFormid at 0. After an exception the function falls through and returns the Boolean
    ''' default, False.
    ''' </summary>
    Private Function validateFormType() As Boolean
        Try
            ' Declare variables for Excel row and column indexes.
            ' Declare other variables.
            Dim excelStartEndCoordinates As Integer()
            Dim excelFormatCoordinatesRange As String()
            excelFormatCoordinatesRange = Me.txtrange.Text.Split(":")

            If excelFormatCoordinatesRange.Length > 1 Then
                excelStartEndCoordinates = {Globals.ThisAddIn.Application.Range(excelFormatCoordinatesRange(0)).Row, Globals.ThisAddIn.Application.Range(excelFormatCoordinatesRange(0)).Column, Globals.ThisAddIn.Application.Range(excelFormatCoordinatesRange(1)).Row, Globals.ThisAddIn.Application.Range(excelFormatCoordinatesRange(1)).Column}
            Else
                excelStartEndCoordinates = {Globals.ThisAddIn.Application.Range(excelFormatCoordinatesRange(0)).Row, Globals.ThisAddIn.Application.Range(excelFormatCoordinatesRange(0)).Column, Globals.ThisAddIn.Application.Range(excelFormatCoordinatesRange(0)).Row, Globals.ThisAddIn.Application.Range(excelFormatCoordinatesRange(0)).Column}
            End If
            Dim excelStartXCoordinate As Integer
            Dim excelStartYCoordinate As Integer
            Dim excelEndXCoordinate As Integer
            Dim excelEndYCoordinate As Integer

            excelStartXCoordinate = excelStartEndCoordinates(0)
            excelStartYCoordinate = excelStartEndCoordinates(1)
            excelEndXCoordinate = excelStartEndCoordinates(2)
            excelEndYCoordinate = excelStartEndCoordinates(3)
            ' Reset so an id left over from an earlier call cannot count as the first match.
            intFaxFormid = 0
            Dim blreturn As Boolean

            For rowIndex As Integer = excelStartXCoordinate To excelEndXCoordinate
                For columnIndex As Integer = excelStartYCoordinate To excelEndYCoordinate
                    Dim myRange As Microsoft.Office.Interop.Excel.Range = Globals.ThisAddIn.Application.Worksheets(Globals.ThisAddIn.Application.ActiveSheet.Name).Cells(rowIndex, columnIndex)
                    If Not myRange.Value Is Nothing AndAlso dctFaxcodeid.ContainsKey(myRange.Value.ToString.Trim.Replace(" ", "")) Then
                        If intFaxFormid = 0 Then
                            intFaxFormid = dctFaxcodeid.Item(myRange.Value.ToString.Trim.Replace(" ", ""))
                            blreturn = True
                        Else
                            If Not intFaxFormid = dctFaxcodeid.Item(myRange.Value.ToString.Trim.Replace(" ", "")) Then
                                blreturn = False
                                Return False
                            Else
                                intFaxFormid = dctFaxcodeid.Item(myRange.Value.ToString.Trim.Replace(" ", ""))
                                blreturn = True
                            End If

                        End If
                    Else
                        blreturn = True
                    End If

                Next columnIndex
            Next rowIndex
            Return blreturn
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try

    End Function
    ''' <summary>
    ''' Saves the group. Add mode checks the name and overlap, creates the named range, and then
    ''' rolls it back if the form-type check fails. Edit mode finds the old entry by strOldGrName
    ''' and removes it so the checks do not compare the group with itself. It restores that entry on
    ''' every rejection or exception. On success in either mode, formResult is set and the form is
    ''' hidden.
    ''' </summary>
    Private Sub btnAddName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddName.Click
        Globals.ThisAddIn.dragTriggered = False
        Dim objtemplatedesignerdata As New Add_Ins_Helper.TemplateDesignerData
        Dim newNamedRange As Microsoft.Office.Tools.Excel.NamedRange
        If Me.blAddEditflag = False Then
            Me.NativeWorksheet = Globals.ThisAddIn.Application.ActiveWorkbook.ActiveSheet
            Me.worksheet = Globals.Factory.GetVstoObject(Me.NativeWorksheet)

            Dim objvalidaterepeatablegroup As New Add_Ins_Helper.ValidateReptableGroup
            Dim strReptableGroupname As String = Nothing
            ' Dollar signs are stripped before the overlap check. The call returns the name of an
            ' overlapping group, or Nothing when the area is free.
            strReptableGroupname = objvalidaterepeatablegroup.ValidateRangeName(Replace(Trim(Me.txtrange.Text), "$", ""), Globals.ThisAddIn.Application.ActiveSheet.Name)
            If objvalidaterepeatablegroup.ValidateName(Trim(Me.txtName.Text)) AndAlso strReptableGroupname Is Nothing Then
                Dim targetRange As Excel.Range = Me.worksheet.Range(Me.txtrange.Text)
                Try
                    If Me.txtName.Text.Contains("_") Then
                        MsgBox("UnderScore is not allowed in Name Field")
                        Exit Sub
                    End If
                    If Me.txtName.Text.Trim = "" Then
                        MsgBox("Please Enter Valid Name in Name Field")
                        Exit Sub
                    End If
                    If (Globals.ThisAddIn.Application.ActiveSheet.Name.ToString.Contains(",")) Then
                        MsgBox("Comma is not allowed in SheetName")
                        Exit Sub
                    End If

                    Dim name As String = Me.txtName.Text
                    ' The named range is created before the form-type check, so the failure branch
                    ' below has to remove it again by name.
                    newNamedRange = Me.worksheet.Controls.AddNamedRange(targetRange, name)
                    Dim ar(1) As String
                    ar = Me.txtrange.Text.Split(":")
                    ' The comment text is stored in the ID property of the first cell of the
                    ' range.
                    Globals.ThisAddIn.Application.Range(ar(0)).ID = Me.txtComment.Text
                    If validateFormType() Then
                        objtemplatedesignerdata.AddRepatableGrop(CreateRepetableGroupObject)
                    Else
                        MsgBox("Repeatable groups may not contain fields from more than one tax form")
                        Me.worksheet.Controls.Remove(name)
                        Exit Sub
                    End If

                Catch ex As Exception
                    CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
                    MsgBox(ex.Message.ToString)
                    Exit Sub
                End Try

                ' Any non-Nothing value tells the caller, through Result, that a group was saved.
                ' Hide keeps the form instance readable after it closes.
                formResult = "some result"
                Me.Hide()
            Else
                If Not strReptableGroupname Is Nothing Then
                    MsgBox("The repeatable group you are trying to create overlaps with the repeatable group named " & strReptableGroupname & "." & vbCrLf & "Please select an area that doesn’t overlap with any other repeatable group.")
                Else
                    MsgBox("Name " & Trim(Me.txtName.Text) & " is already exist")
                End If

            End If
        Else
            ' Exit For runs right after a match, so the loop ends straight after the collection is
            ' changed.
            For Each objrptable As Add_Ins_Helper.RepeatableGroup In Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup
                If (objrptable.Name = Me.strOldGrName) Then
                    Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup.Remove(objrptable)
                    Me.NativeWorksheet = Globals.ThisAddIn.Application.ActiveWorkbook.ActiveSheet
                    Me.worksheet = Globals.Factory.GetVstoObject(Me.NativeWorksheet)

                    Dim objvalidaterepeatablegroup As New Add_Ins_Helper.ValidateReptableGroup
                    Dim strReptableGroupname As String = Nothing
                    strReptableGroupname = objvalidaterepeatablegroup.ValidateRangeName(Replace(Trim(Me.txtrange.Text), "$", ""), Globals.ThisAddIn.Application.ActiveSheet.Name)
                    If objvalidaterepeatablegroup.ValidateName(Trim(Me.txtName.Text)) AndAlso strReptableGroupname Is Nothing Then
                        Dim targetRange As Excel.Range = Me.worksheet.Range(Me.txtrange.Text)
                        Try
                            If Me.txtName.Text.Contains("_") Then
                                MsgBox("UnderScore is not allowed in Name Field")
                                Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup.Add(objrptable)
                                Exit Sub
                            End If
                            If Me.txtName.Text.Trim = "" Then
                                MsgBox("Please Enter Valid Name in Name Field")
                                Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup.Add(objrptable)
                                Exit Sub
                            End If
                            If (Globals.ThisAddIn.Application.ActiveSheet.Name.ToString.Contains(",")) Then
                                MsgBox("Comma is not allowed in SheetName")
                                Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup.Add(objrptable)
                                Exit Sub
                            End If
                            If validateFormType() Then
                                ' The old control is removed first so the new named range can be
                                ' added even when the name is unchanged.
                                Me.worksheet.Controls.Remove(Me.strOldGrName)
                                Dim name As String = Trim(Me.txtName.Text)
                                newNamedRange = Me.worksheet.Controls.AddNamedRange(targetRange, name)
                                objtemplatedesignerdata.AddRepatableGrop(CreateRepetableGroupObject)
                                ' Selects the new named range on the sheet.
                                Globals.ThisAddIn.Application.Goto("" & name & "")

                            Else
                                MsgBox("Repeatable groups may not contain fields from more than one tax form")
                                Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup.Add(objrptable)
                                Exit Sub
                            End If

                        Catch ex As Exception
                            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
                            MsgBox(ex.Message.ToString)
                            ' Restores the named-range control under the old name and puts the
                            ' original entry back, so a failed edit leaves the group as it was.
                            newNamedRange = Me.worksheet.Controls.AddNamedRange(targetRange, Me.strOldGrName)
                            Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup.Add(objrptable)
                            Exit Sub
                        End Try

                        ' Edit mode returns the new name so the caller can refresh whatever
                        ' displays the group.
                        formResult = Me.txtName.Text
                        Me.Hide()
                    Else
                        If Not strReptableGroupname Is Nothing Then
                            MsgBox("The repeatable group you are trying to create overlaps with the repeatable group named " & strReptableGroupname & "." & vbCrLf & "Please select an area that doesn’t overlap with any other repeatable group.")
                        Else
                            MsgBox("Name " & Trim(Me.txtName.Text) & " is already exist")
                        End If
                        Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup.Add(objrptable)
                        Exit Sub

                    End If
                    Me.blAddEditflag = False
                    Exit For
                End If

            Next

        End If

    End Sub
    ''' <summary>
    ''' Returns False when any group in the shared list already has this name. Returns True
    ''' otherwise, including when the list is empty.
    ''' </summary>
    Public Function Validation(ByVal strname As String) As Boolean
        If Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup.Count > 0 Then
            For Each objrepeatablegroup As Add_Ins_Helper.RepeatableGroup In Add_Ins_Helper.TemplateDesignerData.arrrepeatablegroup
                If objrepeatablegroup.Name = strname Then
                    Return False
                End If
            Next
            Return True
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Nothing if the dialog was cancelled or no save succeeded. Add mode sets it only after
    ''' saving; edit mode sets it to the new name, also only after saving.
    ''' </summary>
    Public Function Result() As String
        Return formResult
    End Function
    ''' <summary>
    ''' Prefills the range box with the current selection, so the dialog opens on whatever block the
    ''' user had selected.
    ''' </summary>
    Private Sub frmRepeatableGroup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtName.TabIndex = 0
        Me.txtName.Focus()
        Me.txtrange.Text = SelectedRangeAddress()
    End Sub
    ''' <summary>
    ''' Returns the selection's address in Excel's default absolute form, for example "$A$1:$C$4",
    ''' which the other methods split on ":".
    ''' </summary>
    Public Function SelectedRangeAddress() As String
        Dim sheet As Object = Globals.ThisAddIn.Application.ActiveSheet.ToString
        Dim rangeAddress As String
        Dim selectedRange As Excel.Range = Globals.ThisAddIn.Application.Selection
        rangeAddress = selectedRange.Address.ToString
        Return rangeAddress
    End Function
    ''' <summary>
    ''' Looking up a missing worksheet raises an error. With On Error Resume Next, a non-zero
    ''' Err.Number means the sheet is absent, and the error is cleared before returning False.
    ''' </summary>
    Public Function SheetExists() As Boolean
        Dim ws As String
        Dim strsheetname As String = "RepeatableGroupSheet"
        On Error Resume Next
        ws = Globals.ThisAddIn.Application.Worksheets(strsheetname).Name
        If Err.Number = 0 Then
            SheetExists = True
        Else
            Err.Clear()
            SheetExists = False
        End If
    End Function

    ''' <summary>
    ''' Blocks any typed character other than a digit or Backspace, keeping the offset numeric for
    ''' the Val conversion.
    ''' </summary>
    Private Sub txtOffset_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOffset.KeyPress
        Dim InvalidChars As String = "0123456789"
        If (e.KeyChar <> ChrW(Keys.Back)) Then
            If InvalidChars.IndexOf(e.KeyChar) = -1 Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Choosing the fifth orientation entry (index 4) disables the offset box and forces it to 0.
    ''' Any other choice enables it again.
    ''' </summary>
    Private Sub cmbOrientation_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOrientation.SelectedIndexChanged
        If Me.cmbOrientation.SelectedIndex = 4 Then
            Me.txtOffset.Enabled = False
            Me.txtOffset.Text = 0
        Else
            Me.txtOffset.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the help page for repeatable groups in the default browser.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        System.Diagnostics.Process.Start("https://help.example/docs/Designing_Repeatable_Groups.htm")
    End Sub
End Class

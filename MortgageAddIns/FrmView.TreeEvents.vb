' Handles the form's tree events for moving fax forms between the Cr and Pr trees and for checking
' or unchecking them, turning each action into entries on shared queues of FaxForm objects. A drop
' onto the Cr tree moves the Pr tree's selected node and calls ModifiedYr, which flips the year
' and the Copy/Move state of each form under that node. The check handlers set the form and its
' fields checked and choose between the delete queue and the append queues. Repeatable-group work
' goes through GetRepetableGroupName, GetRepetableGroup and IsNameRangeExists, which match dataset
' rows and Excel defined names. The queues, dctOriginalFaxFormStatus and RepeatableRangeName are
' class state shared by all these methods.
Option Strict Off
Imports Telerik.WinControls.UI
Imports System.Environment
Imports Add_Ins_Helper

Partial Public Class FrmView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves the node selected in the Pr tree into the Cr tree. A "Tax Forms" child goes under
    ''' CrrootNodeTax at a computed position; any other child goes to the Transcripts or IRS root.
    ''' </summary>
    Private Sub RadCrFaxFormtreeview_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles RadCrFaxFormtreeview.DragDrop
        Dim lstRepetableGr As String()
        Dim intNodeIndex, intDragNodeIndex As Integer

        Dim objSearchNode As New RadTreeNode()

        ' Nothing happens unless intDragSelection is 2 and the selected node's tag is a String,
        ' because the first "|" field of that tag supplies the target index.
        If intDragSelection = 2 Then

            If RadPrFaxFormtreeview.SelectedNode.Tag.GetType().Name.ToString() = "String" Then

                objSearchNode = RadPrFaxFormtreeview.SelectedNode().Parent

                If RadPrFaxFormtreeview.SelectedNode.Parent.ToString = "Tax Forms" Then

                    lstRepetableGr = RadPrFaxFormtreeview.SelectedNode.Tag.ToString.Split("|")

                    ' Convert.ToInt64 narrows silently to Integer under Option Strict Off. A
                    ' non-numeric first field throws, and this handler catches nothing.
                    intDragNodeIndex = Convert.ToInt64(lstRepetableGr(0))

                    ' Looks for a node with the same text already under the Cr tax root. Example:
                    ' if that node sits at Index 4 and its tag starts with "2", then 4 > 2 and the
                    ' target becomes 5. If it sits at Index 1, the parsed index plus one is used
                    ' instead. With no match, the parsed index stands.
                    For Each node As RadTreeNode In CrrootNodeTax.Nodes
                        If node.Text = RadPrFaxFormtreeview.SelectedNode.Text Then

                            Dim lstNode As String() = node.Tag.ToString().Split("|")
                            If node.Index > Convert.ToInt64(lstNode(0)) Then
                                intDragNodeIndex = node.Index + 1

                            Else
                                intDragNodeIndex = intDragNodeIndex + 1
                            End If
                            Exit For
                        End If

                    Next

                    ' intNodeIndex is the last valid index of the tax root, or 0 when the root is
                    ' empty.
                    If (CrrootNodeTax.Nodes.Count = 0) Then
                        intNodeIndex = 0

                    Else
                        intNodeIndex = CrrootNodeTax.Nodes.Count - 1
                    End If

                    ' ModifiedYr reads the children of the node, so it runs on them before the
                    ' node is re-parented.
                    ModifiedYr(RadPrFaxFormtreeview.SelectedNode)

                    ' Example: a target of 3 with 2 existing nodes (last index 1) appends at the
                    ' end; with 5 nodes (last index 4) the node is inserted at position 3.
                    If intNodeIndex < intDragNodeIndex Then
                        CrrootNodeTax.Nodes.Add(RadPrFaxFormtreeview.SelectedNode)

                    Else
                        CrrootNodeTax.Nodes.Insert(intDragNodeIndex, RadPrFaxFormtreeview.SelectedNode)
                    End If
                    objSearchNode.Selected = True

                Else

                    ' This branch tests the dragNode field, not the selected node, to pick between
                    ' the Transcripts and IRS roots.
                    If dragNode.Parent.ToString = "Transcripts" Then

                        CrrootNodeTransc.Nodes.Add(RadPrFaxFormtreeview.SelectedNode)

                    Else

                        CrrootNodeIRS.Nodes.Add(RadPrFaxFormtreeview.SelectedNode)

                    End If

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Reacts to a check change in the Cr tree. It cascades the state to child nodes and, for a
    ''' FaxForm node, queues the form for delete or append in the CY year.
    ''' </summary>
    Private Sub RadCrFaxFormtreeview_NodeCheckedChanged(ByVal sender As Object, _
                                                 ByVal e As Telerik.WinControls.UI.RadTreeViewEventArgs) Handles RadCrFaxFormtreeview.NodeCheckedChanged
        Try
            btnApply.Enabled = True

            ' Only direct children are set here.
            For Each objRadTreeNode As RadTreeNode In e.Node.Nodes
                objRadTreeNode.Checked = e.Node.Checked
            Next

            ' The test compares the runtime type name as a string, so only a tag whose exact type
            ' name is "FaxForm" is handled.
            If e.Node.Tag.GetType().Name.ToString() = "FaxForm" Then
                Dim drRepeatableGrName As DataRow()
                Dim objFaxForm As FaxForm
                objFaxForm = DirectCast(e.Node.Tag, FaxForm)
                objFaxForm.checked = e.Node.Checked()
                objFaxForm.ModifiedState = FaxForm.IsModifiedState.Copy

                ' Move means the form was moved again in this session (set in ModifiedYr). Its
                ' first check state is remembered, and later toggles compare against it.
                If objFaxForm.Dirty = FaxForm.IsModifiedYrEnum.Move Then

                    ' The status stored is the state before this toggle: unchecking records 1 and
                    ' checking records 0. OriginalFaxFormStatus keeps only the first record.
                    If Not objFaxForm.checked Then
                        ' Entry on adddelete queue list
                        OriginalFaxFormStatus(objFaxForm, 1)

                    Else
                        OriginalFaxFormStatus(objFaxForm, 0)

                    End If

                    If dctOriginalFaxFormStatus.ContainsKey(objFaxForm) Then

                        Dim intOriginalStatus, intNewStatus As Integer
                        intOriginalStatus = dctOriginalFaxFormStatus.Item(objFaxForm)
                        If objFaxForm.checked Then
                            intNewStatus = 1

                        Else
                            intNewStatus = 0
                        End If

                        ' Example: first uncheck stores 1 and the new state is 0, so the form is
                        ' queued for delete. Checking it again gives 1 against 1, so it is taken
                        ' off the delete queue.
                        If intOriginalStatus <> intNewStatus Then
                            AddDeleteData(objFaxForm, ".CY")
                        Else
                            RemoveDeleteData(objFaxForm, ".CY")
                        End If
                    End If

                    ' Rows whose F7 column equals SetID. The result can be Nothing when the
                    ' dataset is missing or the lookup failed, hence the two guards.
                    drRepeatableGrName = GetRepetableGroupName(objFaxForm.SetID)

                    If Not drRepeatableGrName Is Nothing Then
                        If drRepeatableGrName.Length <> 0 Then
                            ' First delete the previous repetablegroup associated
                            ' to This fax form
                            For Each drNameRange As DataRow In drRepeatableGrName
                                If GetRepetableGroup(drNameRange(0).ToString(), objFaxForm) = True Then
                                    AddDeleteRepetablegrList(objFaxForm, objFaxForm.checked)
                                    AddDeleteFormulaRepetablegrList(objFaxForm, RepeatableRangeName & "_" & objFaxForm.SetID & "_" & objFaxForm.ApplicationSetID)
                                    Exit For
                                End If
                            Next
                        End If
                    End If


                Else
                    ' Check rrepeatablegroupName exist
                    Dim strNameRange As String
                    ' Forms not in the Move state go onto the append queue. A matching repeatable
                    ' group switches the effective form id to LinkFaxFormid.
                    Dim drRepeatableGrD As DataRow()
                    ' Get Effective formid
                    drRepeatableGrD = GetRepetableGroupName(objFaxForm.FormId)

                    If Not drRepeatableGrD Is Nothing Then
                        If drRepeatableGrD.Length <> 0 Then
                            ' The defined name is "LB_RG_" + first cell of the first row + "_" +
                            ' FormId + "_" + ApplicationFaxFormId, matched by substring in
                            ' IsNameRangeExists.
                            strNameRange = IsNameRangeExists("LB_RG_" & drRepeatableGrD(0)(0) & "_" & objFaxForm.FormId & "_" & objFaxForm.ApplicationFaxFormId)
                            If Not strNameRange Is Nothing Then

                                objFaxForm.EffectiveRGFormidrmId = objFaxForm.LinkFaxFormid
                                ClearAppendRepetablegrList(objFaxForm, objFaxForm.FormId)
                                AddAppendRepetablegrList(objFaxForm, objFaxForm.LinkFaxFormid)
                            End If
                        End If
                    End If
                    ' Appending to CY and clearing the PY append both remove the form from the
                    ' delete queue.
                    AddappendData(objFaxForm, ".CY")
                    ClearappendData(objFaxForm, ".PY")
                End If

                ' Fields follow the form's checked state and are marked Copy.
                For Each objFaxField As FaxFormField In objFaxForm.arrobjfields
                    objFaxField.checked = objFaxForm.checked
                    objFaxField.ModifiedState = FaxFormField.IsModifiedState.Copy
                Next

            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try


    End Sub
    ''' <summary>
    ''' Records the check status of a form the first time only. Later calls for the same form leave
    ''' the first value in place, so it works as the baseline for the compare in the check handlers.
    ''' </summary>
    Public Sub OriginalFaxFormStatus(ByVal objFaxForm As FaxForm, ByVal status As Integer)
        Try
            If Not dctOriginalFaxFormStatus.ContainsKey(objFaxForm) Then
                dctOriginalFaxFormStatus.Add(objFaxForm, status)
            End If

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors the Cr handler with PY and CY swapped. Here the tag type test runs outside the Try,
    ''' and the non-Move branch looks up the repeatable group by SetID instead of FormId.
    ''' </summary>
    Private Sub RadPrFaxFormtreeview_NodeCheckedChanged(ByVal sender As Object, _
                                                 ByVal e As Telerik.WinControls.UI.RadTreeViewEventArgs) Handles RadPrFaxFormtreeview.NodeCheckedChanged
        btnApply.Enabled = True

        For Each objRadTreeNode As RadTreeNode In e.Node.Nodes
            objRadTreeNode.Checked = e.Node.Checked
        Next

        If e.Node.Tag.GetType().Name.ToString() = "FaxForm" Then

            Try
                Dim drRepeatableGrName As DataRow()
                Dim objFaxForm As FaxForm
                objFaxForm = DirectCast(e.Node.Tag, FaxForm)
                ' The form's checked state follows the node, and the form is marked Copy before
                ' either branch reads it.
                objFaxForm.checked = e.Node.Checked()
                objFaxForm.ModifiedState = FaxForm.IsModifiedState.Copy

                If objFaxForm.Dirty = FaxForm.IsModifiedYrEnum.Move Then

                    If Not objFaxForm.checked Then
                        ' Entry on adddelete queue list
                        OriginalFaxFormStatus(objFaxForm, 1)

                    Else
                        OriginalFaxFormStatus(objFaxForm, 0)

                    End If

                    ' Example: unchecking stores 1 and gives a new state of 0, so the form is
                    ' queued for PY delete. Rechecking matches the stored 1, so it leaves that
                    ' queue.
                    If dctOriginalFaxFormStatus.ContainsKey(objFaxForm) Then

                        Dim intOriginalStatus, intNewStatus As Integer
                        intOriginalStatus = dctOriginalFaxFormStatus.Item(objFaxForm)
                        If objFaxForm.checked Then
                            intNewStatus = 1

                        Else
                            intNewStatus = 0
                        End If

                        If intOriginalStatus <> intNewStatus Then
                            AddDeleteData(objFaxForm, ".PY")
                        Else
                            RemoveDeleteData(objFaxForm, ".PY")
                        End If
                    End If

                    drRepeatableGrName = GetRepetableGroupName(objFaxForm.SetID)

                    If Not drRepeatableGrName Is Nothing Then
                        If drRepeatableGrName.Length <> 0 Then
                            ' First delete the previous repetablegroup associated
                            ' to This fax form
                            For Each drNameRange As DataRow In drRepeatableGrName
                                ' RepeatableRangeName is filled in by this call and read in the
                                ' formula name just below. The loop stops at the first group that
                                ' matches.
                                If GetRepetableGroup(drNameRange(0).ToString(), objFaxForm) = True Then
                                    AddDeleteRepetablegrList(objFaxForm, objFaxForm.checked)
                                    AddDeleteFormulaRepetablegrList(objFaxForm, RepeatableRangeName & "_" & _
                                                                 objFaxForm.SetID & "_" & objFaxForm.ApplicationSetID)
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Else
                    ' Check rrepeatablegroupName exist
                    Dim strNameRange As String
                    Dim drRepeatableGrD As DataRow()
                    ' Get Effective formid
                    drRepeatableGrD = GetRepetableGroupName(objFaxForm.SetID)

                    If Not drRepeatableGrD Is Nothing Then
                        If drRepeatableGrD.Length <> 0 Then
                            strNameRange = IsNameRangeExists("LB_RG_" & drRepeatableGrD(0)(0) & "_" & objFaxForm.FormId & "_" & objFaxForm.ApplicationFaxFormId)
                            If Not strNameRange Is Nothing Then

                                objFaxForm.EffectiveRGFormidrmId = objFaxForm.LinkFaxFormid
                                ClearAppendRepetablegrList(objFaxForm, objFaxForm.FormId)
                                AddAppendRepetablegrList(objFaxForm, objFaxForm.LinkFaxFormid)
                            End If
                        End If
                    End If
                    ' Swapped years compared with the Cr handler: append to PY, clear the CY
                    ' append.
                    AddappendData(objFaxForm, ".PY")
                    ClearappendData(objFaxForm, ".CY")

                End If
                For Each objFaxField As FaxFormField In objFaxForm.arrobjfields
                    objFaxField.checked = objFaxForm.checked
                    objFaxField.ModifiedState = FaxFormField.IsModifiedState.Copy
                Next
            Catch ex As Exception
                CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            End Try


        End If

    End Sub
    ''' <summary>
    ''' Flips the year of each FaxForm under a dropped node and alternates its Dirty state. The
    ''' first move queues an append (Copy), and a second move in the same session queues a delete
    ''' (Move). Each child's Tag must be a FaxForm, or DirectCast throws, and nothing here catches
    ''' it.
    ''' </summary>
    Private Sub ModifiedYr(ByVal radFaxFormnode As RadTreeNode)

        Dim objFaxForm As New FaxForm
        For Each radFaxNode As RadTreeNode In radFaxFormnode.Nodes

            objFaxForm = DirectCast(radFaxNode.Tag, FaxForm)
            ' Only forms held in arrobjFaxForms are changed; other child nodes are skipped.
            If arrobjFaxForms.Contains(objFaxForm) Then

                ' A form marked Copy by a check handler is reset to Original before the move.
                If objFaxForm.ModifiedState = FaxForm.IsModifiedState.Copy Then
                    objFaxForm.ModifiedState = FaxForm.IsModifiedState.Original
                End If

                ' Example: a PY form becomes CY, and the queue calls below use the new year.
                If objFaxForm.ModifiedYr = FaxForm.TaxYearTypeEnum.CY Then
                    objFaxForm.ModifiedYr = FaxForm.TaxYearTypeEnum.PY

                Else
                    objFaxForm.ModifiedYr = FaxForm.TaxYearTypeEnum.CY
                End If
                ' Example: a form moved once (Dirty Copy, now CY) becomes Move. It is queued for
                ' delete in CY and for clear in PY.
                If objFaxForm.Dirty = FaxForm.IsModifiedYrEnum.Copy Then
                    ' If same fax form is modified again in in same session
                    '  to move and copy the fax form on original year
                    objFaxForm.Dirty = FaxForm.IsModifiedYrEnum.Move
                    ' Add the Fax Form to On add_delete queue list
                    If objFaxForm.ModifiedYr = FaxForm.TaxYearTypeEnum.CY Then
                        AddDeleteData(objFaxForm, ".CY")
                        CleardData(objFaxForm, ".PY")

                    Else
                        AddDeleteData(objFaxForm, ".PY")
                        CleardData(objFaxForm, ".CY")
                    End If

                    'Delete Repeatable group associted Tax Form
                    ' The Effective formid is same as formid
                    ' Get Repeatable name for Effective FormId
                    Dim drRepeatableGrName As DataRow()
                    ' The lookup is by FormId. A match on the LB_RG_ defined name puts the form on
                    ' the repeatable delete list, which takes its checked flag.
                    drRepeatableGrName = GetRepetableGroupName(objFaxForm.FormId)

                    If Not drRepeatableGrName Is Nothing AndAlso drRepeatableGrName.Length <> 0 Then
                        Dim strNameRange As String = IsNameRangeExists("LB_RG_" & drRepeatableGrName(0)(0) & "_" & objFaxForm.FormId & "_" & objFaxForm.ApplicationFaxFormId)
                        If Not strNameRange Is Nothing Then
                            AddDeleteRepetablegrList(objFaxForm, objFaxForm.checked)
                        End If


                    End If


                Else
                    'Add and Append Repeatable group associted Tax Form
                    Dim drRepeatableGrName As DataRow()
                    ' Same name test as the Move branch, but a match switches the effective form
                    ' id to LinkFaxFormid and queues a repeatable clear and append.
                    drRepeatableGrName = GetRepetableGroupName(objFaxForm.FormId)
                    If Not drRepeatableGrName Is Nothing AndAlso drRepeatableGrName.Length <> 0 Then
                        Dim strNameRange As String = IsNameRangeExists("LB_RG_" & _
                                            drRepeatableGrName(0)(0) & "_" & objFaxForm.FormId & "_" & _
                                            objFaxForm.ApplicationFaxFormId)

                        If Not strNameRange Is Nothing Then
                            objFaxForm.EffectiveRGFormidrmId = objFaxForm.LinkFaxFormid
                            ClearAppendRepetablegrList(objFaxForm, objFaxForm.FormId)
                            AddAppendRepetablegrList(objFaxForm, objFaxForm.LinkFaxFormid)

                        End If
                    End If

                    ' Any Dirty value other than Copy, including Move, becomes Copy. Repeated
                    ' drops therefore alternate between Copy and Move.
                    objFaxForm.Dirty = FaxForm.IsModifiedYrEnum.Copy
                    If objFaxForm.ModifiedYr = FaxForm.TaxYearTypeEnum.CY Then
                        AddappendData(objFaxForm, ".CY")
                        ClearappendData(objFaxForm, ".PY")
                    Else
                        AddappendData(objFaxForm, ".PY")
                        ClearappendData(objFaxForm, ".CY")
                    End If

                End If
                ' Fields get the same treatment as the form. Copy resets to Original, the year
                ' flips, and Dirty alternates between Copy and Move for every value.
                For Each objfield As FaxFormField In objFaxForm.arrobjfields
                    If objfield.ModifiedState = FaxFormField.IsModifiedState.Copy Then
                        objfield.ModifiedState = FaxFormField.IsModifiedState.Original
                    End If
                    If objfield.ModifiedYr = FaxFormField.ModifiedYearEnum.CY Then
                        objfield.ModifiedYr = FaxFormField.ModifiedYearEnum.PY
                    Else
                        objfield.ModifiedYr = FaxFormField.ModifiedYearEnum.CY
                    End If
                    If objfield.Dirty = FaxFormField.IsModifiedYrEnum.Copy Then
                        objfield.Dirty = FaxFormField.IsModifiedYrEnum.Move
                    Else
                        objfield.Dirty = FaxFormField.IsModifiedYrEnum.Copy
                    End If
                Next
            End If
        Next
    End Sub
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns the rows of the first table in dsRepetableFaxFormId whose F7 column equals the id.
    ''' It returns Nothing if the dataset is Nothing or the Select throws. When nothing matches,
    ''' Select returns an empty array.
    ''' </summary>
    Private Function GetRepetableGroupName(ByVal intFaxFormID As Integer) As DataRow()

        Dim strNameRange As String
        Dim drApplictionrepetableData As DataRow()
        Try


            ' Example: id 42 gives the filter F7= '42', so F7 is compared as text.
            strNameRange = "F7" & "= " & "'" & CStr(intFaxFormID) & "'"
            If Not dsRepetableFaxFormId Is Nothing Then
                drApplictionrepetableData = dsRepetableFaxFormId.Tables(0).Select(strNameRange)
                Return drApplictionrepetableData
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try


    End Function
    ''' <summary>
    ''' Returns True when any field of the form appears as CellData in the repeatable-group data,
    ''' and stores that group's RepeatableRangeName in the class field. The year suffix comes from
    ''' OriginalYr, not ModifiedYr. A form with no fields returns False and leaves
    ''' RepeatableRangeName unchanged.
    ''' </summary>
    Private Function GetRepetableGroup(ByVal repetableGrName As String, _
                                           ByVal objFaxForm As FaxForm) As Boolean
        Dim strCellData As String
        Dim drFaxFormData As DataRow()
        Try

            For Each objfield As FaxFormField In objFaxForm.arrobjfields
                If objFaxForm.OriginalYr = FaxForm.TaxYearTypeEnum.CY Then
                    strCellData = objfield.FaxCode & ".CY"

                Else
                    strCellData = objfield.FaxCode & ".PY"
                End If
                ' Example: FaxCode W2 with OriginalYr CY gives LB("W2.CY"). Single quotes are
                ' doubled next so the text is valid inside the Select filter.
                strCellData = "LB(" & Chr(34).ToString & strCellData & Chr(34).ToString & ")"

                strCellData = strCellData.Trim
                Dim strDataFormat As String
                strDataFormat = "CellData" & "= " & "'" & strCellData.Replace("'", "''") & "'"
                drFaxFormData = dsApplictionRepetableGroupData.Tables(0).Select(strDataFormat)
                If drFaxFormData.Length <> 0 Then
                    GetRepetableGroup = True
                    ' When several rows match, the last one's range name is kept.
                    For Each repetableDr As DataRow In drFaxFormData
                        RepeatableRangeName = repetableDr("RepeatableRangeName")
                    Next

                    Exit For
                Else
                    ' A field without a match resets the result. Only the outcome at the matching
                    ' field, or at the last field, survives.
                    GetRepetableGroup = False
                    RepeatableRangeName = ""
                End If
            Next
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")

        End Try


    End Function

    ''' <summary>
    ''' Scans the Excel application's defined names and returns the first that contains the given
    ''' text, or Nothing. An exception is logged, and the function then returns Nothing.
    ''' </summary>
    Private Function IsNameRangeExists(ByVal strRangeName As String) As String

        Try

            For Each objName As Microsoft.Office.Interop.Excel.Name In Globals.ThisAddIn.Application.Names
                ' Contains matches substrings. Example: LB_RG_5_12_3 also matches a name
                ' LB_RG_5_12_34, so the first such name in the collection wins.
                If objName.Name.ToString().Contains(strRangeName) Then
                    Return objName.Name
                End If
            Next
            Return Nothing
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try

    End Function
    ''' <summary>
    ''' Reading the Name of the worksheet raises an error when the sheet is absent. On Error Resume
    ''' Next turns that error into a nonzero Err.Number, and the function returns False.
    ''' </summary>
    Public Function SheetExists(ByVal SheetName As String) As Boolean
        On Error Resume Next
        Dim poop As String
        poop = Globals.ThisAddIn.Application.Worksheets(SheetName).Name
        If Err.Number = 0 Then
            SheetExists = True
        Else
            Err.Clear()
            SheetExists = False
        End If
    End Function
#Region "Dictionary Actions"

    ''' <summary>
    ''' Replaces the form's clear-append repeatable entry with the new effective form id. It also
    ''' drops the form from the repeatable delete list, so the form is on only one of the two.
    ''' </summary>
    Private Sub ClearAppendRepetablegrList(ByVal objFaxform As FaxForm, ByVal effectiveFormId As Integer)

        Try
            If dctClearAppendRepeteableFaxForm.ContainsKey(objFaxform) Then
                dctClearAppendRepeteableFaxForm.Remove(objFaxform)
            End If
            ' The Remove before Add keeps one entry per form, the latest one.
            dctClearAppendRepeteableFaxForm.Add(objFaxform, effectiveFormId)
            If dctadddeleteRepeteableFaxForm.ContainsKey(objFaxform) Then
                dctadddeleteRepeteableFaxForm.Remove(objFaxform)
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try


    End Sub
    ''' <summary>
    ''' Put the FaxForm object on Adddelete Formula Check queue lis
    ''' </summary>
    ''' <param name="objFaxform">The FaxForm object</param>
    ''' <param name="effectiveYear">The Effective Year</param>
    ''' <remarks></remarks>
    Private Sub AddDeleteData(ByVal objFaxform As FaxForm, ByVal effectiveYear As String)
        Try

            If dctAddDeleteData.ContainsKey(objFaxform) Then
                dctAddDeleteData.Remove(objFaxform)
            End If
            dctAddDeleteData.Add(objFaxform, effectiveYear)

            ' After a form is queued for delete, it is removed from both append queues. The delete
            ' queue and the append queues therefore never hold the same form.
            If dctAddAppendData.ContainsKey(objFaxform) Then
                dctAddAppendData.Remove(objFaxform)

            End If
            If dctClearAppendData.ContainsKey(objFaxform) Then
                dctClearAppendData.Remove(objFaxform)

            End If

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
        End Try
    End Sub
    ''' <summary>
    ''' Remove the FaxForm object  from Adddelete Formula Check queue list
    ''' </summary>
    ''' <param name="objFaxform"></param>
    ''' <param name="effectiveYear">the Effective Year</param>
    ''' <remarks></remarks>
    Private Sub RemoveDeleteData(ByVal objFaxform As FaxForm, ByVal effectiveYear As String)
        Try
            ' Only the delete queue is touched; the append queues keep whatever they hold.
            If dctAddDeleteData.ContainsKey(objFaxform) Then
                dctAddDeleteData.Remove(objFaxform)

            End If

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")

        End Try
    End Sub
    ''' <summary>
    ''' Add the fax form on Clear Queue list
    ''' </summary>
    ''' <param name="objFaxform">The Fax form object</param>
    ''' <param name="effectiveYear">Effective Year</param>
    ''' <remarks></remarks>
    Private Sub CleardData(ByVal objFaxform As FaxForm, ByVal effectiveYear As String)
        Try


            ' Removes any old entry first, so a second call updates the year instead of adding a
            ' duplicate key. This queue is not cleared by the other methods.
            If dctClearData.ContainsKey(objFaxform) Then
                dctClearData.Remove(objFaxform)

            End If
            dctClearData.Add(objFaxform, effectiveYear)

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")

        End Try
    End Sub
    ''' <summary>
    ''' Add the fax form on Add Append Queue list
    ''' </summary>
    ''' <param name="objFaxform">The Fax form object</param>
    ''' <param name="effectiveYear">the Effective Year</param>
    ''' <remarks></remarks>
    Private Sub AddappendData(ByVal objFaxform As FaxForm, ByVal effectiveYear As String)
        Try
            ' Replaces any earlier append entry, so the latest year wins.
            If dctAddAppendData.ContainsKey(objFaxform) Then
                dctAddAppendData.Remove(objFaxform)

            End If
            dctAddAppendData.Add(objFaxform, effectiveYear)
            ' Queuing an append cancels a pending delete for the same form.
            If dctAddDeleteData.ContainsKey(objFaxform) Then
                dctAddDeleteData.Remove(objFaxform)

            End If

        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")

        End Try
    End Sub
    ''' <summary>
    ''' Add the fax form on Clear Append Queue list
    ''' </summary>
    ''' <param name="objFaxform">The Fax form object</param>
    ''' <param name="effectiveYear">the Effective Year</param>
    ''' <remarks></remarks>
    Private Sub ClearappendData(ByVal objFaxform As FaxForm, ByVal effectiveYear As String)
        Try
            ' Replaces any earlier clear-append entry, so the latest year wins.
            If dctClearAppendData.ContainsKey(objFaxform) Then
                dctClearAppendData.Remove(objFaxform)

            End If

            dctClearAppendData.Add(objFaxform, effectiveYear)
            ' As with AddappendData, a pending delete for the form is cancelled.
            If dctAddDeleteData.ContainsKey(objFaxform) Then
                dctAddDeleteData.Remove(objFaxform)

            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")

        End Try
    End Sub

#End Region
End Class

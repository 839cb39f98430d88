' Moves the field highlight across the references on a page: it finds the first field needing
' attention, steps forward or backward from a given field, or picks the first open field. Each
' search reorders the page's reference array with DoSortNew, walks it from index 1 to UBound, and
' passes a match found by its loops to HighlightReference and SelectReferenceFromOutside. The
' searches skip entries that are completed, frozen or informational, and
' IsThisValidReferenceToHighlight also requires a blank verified value outside SP verification.
' The flags blnPopulatevalue and blnIsAnyValidationFailed on objRENVIVAN are reset by
' HighlightFirstUncertainField and stop HighlightNextField while either is set. Two timers defer
' work: each stops itself, uses a stored reference and clears it.
Imports PVPLibrary
Imports PVPLibrary.CommonConstants
Imports System.Threading

Partial Public Class RENVIVANContainer
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"

#End Region
#Region "Variable Declarations"

#End Region

#Region "Form Properties and Variables"
#Region "New Declarations"

#End Region
#End Region

    ''' <summary>
    ''' The populate and validation-failure flags are cleared first, so state left over from earlier
    ''' cannot block a later HighlightNextField. Nothing happens when intSelectedPageIndex is 0.
    ''' Only the entry at index 1 is tested here. If it does not qualify, it goes to
    ''' HighlightNextUnceratinField along with both caller flags.
    ''' </summary>
    Public Sub HighlightFirstUncertainField(Optional ByVal blnFromLoad As Boolean = False, Optional ByVal blnFromSubmit As Boolean = False)


        objRENVIVAN.blnPopulatevalue = False
        objRENVIVAN.blnIsAnyValidationFailed = False

        'Highlight the first field
        If intSelectedPageIndex > 0 Then

            Dim arrTemp As System.Array
            arrTemp = objEngagement.arrRENVIVANPage(intSelectedPageIndex).arrRENVIVANReference
            DoSortNew(arrTemp)
            Dim intStart As Integer
            Dim intEnd As Integer
            ' Index 0 is never read; every loop in this class starts at 1.
            intStart = 1
            intEnd = UBound(arrTemp)

            ' With UBound 0 there is no entry to test, so HighlightNextUnceratinField receives
            ' Nothing as its starting reference.
            If UBound(arrTemp) > 0 Then
                ' Outside data entry, a field qualifies when it is neither completed nor
                ' informational and either has uncertain characters that are still unverified or
                ' carries diagnostics text. VB And/Or do not short-circuit, so every operand is
                ' evaluated.
                If Not (objRENVIVAN.OperationType = OperationTypeEnum.DataEntry) Then
                    If ((arrTemp(intStart).UnCertainChar > 0 And arrTemp(intStart).Verified = "N") Or arrTemp(intStart).Dignostics <> "") And arrTemp(intStart).Operation <> RENVIVANReference.OperationEnum.Completed And arrTemp(intStart).RefType <> RENVIVANReference.ReferenceTypeEnum.Informational Then
                        HighlightReference(arrTemp(intStart).ID)
                        objRENVIVAN.SelectReferenceFromOutside(arrTemp(intStart))
                    Else
                        HighlightNextUnceratinField(arrTemp(intStart), blnFromLoad, blnFromSubmit)
                    End If
                Else
                    ' In data entry, a field qualifies when it is not completed, not a drop-down,
                    ' not informational, and has a blank verified value. Because And does not
                    ' short-circuit, IsThisDropDown runs even for completed entries.
                    If arrTemp(intStart).Operation <> RENVIVANReference.OperationEnum.Completed And Not Me.IsThisDropDown(arrTemp(intStart)) And Trim(arrTemp(intStart).VerifiedValue) = "" And arrTemp(intStart).RefType <> RENVIVANReference.ReferenceTypeEnum.Informational Then
                        HighlightReference(arrTemp(intStart).ID)
                        objRENVIVAN.SelectReferenceFromOutside(arrTemp(intStart))
                    Else
                        HighlightNextUnceratinField(arrTemp(intStart), blnFromLoad, blnFromSubmit)
                    End If
                End If

            Else
                HighlightNextUnceratinField(Nothing, blnFromLoad, blnFromSubmit)
            End If

        End If


    End Sub

    ''' <summary>
    ''' Returns at once while either flag is set. Otherwise it highlights the first entry in sorted
    ''' array order that has a DisplaySequence above objRef's and is open, unfrozen, not
    ''' informational and valid to highlight. If no entry qualifies, nothing changes. Example:
    ''' objRef is at sequence 3, entry 4 is completed and entry 5 is open, so entry 5 is chosen.
    ''' </summary>
    Public Sub HighlightNextField(ByVal objRef As RENVIVANReference)


        If objRENVIVAN.blnPopulatevalue Then
            Exit Sub
        End If

        If objRENVIVAN.blnIsAnyValidationFailed Then
            Exit Sub
        End If

        Dim i As Integer
        Dim j As Integer
        Dim arrRef As System.Array
        Dim blnFound As Boolean
        'displaySequence

        arrRef = objEngagement.arrRENVIVANPage(intSelectedPageIndex).arrRENVIVANReference
        blnFound = False
        DoSortNew(arrRef)
        j = UBound(arrRef)
        Dim blnNextFound As Boolean

        blnNextFound = False

        For i = 1 To j

            If arrRef(i).DisplaySequence > objRef.DisplaySequence And arrRef(i).Operation <> RENVIVANReference.OperationEnum.Completed And Not arrRef(i).FreezeData Then
                If Not arrRef(i).RefType = RENVIVANReference.ReferenceTypeEnum.Informational Then
                    If Me.IsThisValidReferenceToHighlight(arrRef(i)) Then
                        HighlightReference(arrRef(i).ID)
                        ' The flags are checked again after HighlightReference, so the selection
                        ' is skipped if either flag became set during the highlight.
                        If Not objRENVIVAN.blnPopulatevalue And Not objRENVIVAN.blnIsAnyValidationFailed Then
                            objRENVIVAN.SelectReferenceFromOutside(arrRef(i))
                        End If
                        blnFound = True
                        Exit For
                    End If
                End If

            End If
        Next
        arrRef = Nothing

    End Sub

    ''' <summary>
    ''' First locates objRef by ID. It then scans backward from that position for an open, unfrozen,
    ''' non-informational, valid entry with a lower DisplaySequence.
    ''' </summary>
    Public Sub HighlightPreviousField(ByVal objRef As RENVIVANReference)


        Dim i As Integer
        Dim j As Integer
        Dim arrRef As System.Array
        Dim blnFound As Boolean
        Dim intCheck As Integer
        'displaySequence

        arrRef = objEngagement.arrRENVIVANPage(intSelectedPageIndex).arrRENVIVANReference
        blnFound = False
        DoSortNew(arrRef)
        j = UBound(arrRef)
        Dim blnPreFound As Boolean
        blnPreFound = False

        For i = 1 To j

            If arrRef(i).id = objRef.ID Then
                Exit For
            End If
        Next

        ' The scan starts at objRef's own slot, which the DisplaySequence test then excludes.
        For intCheck = i To 1 Step -1
            If arrRef(intCheck).DisplaySequence < objRef.DisplaySequence And arrRef(intCheck).Operation <> RENVIVANReference.OperationEnum.Completed And Not arrRef(intCheck).FreezeData Then
                If Not arrRef(intCheck).RefType = RENVIVANReference.ReferenceTypeEnum.Informational Then
                    If Me.IsThisValidReferenceToHighlight(arrRef(intCheck)) Then
                        HighlightReference(arrRef(intCheck).ID)
                        objRENVIVAN.SelectReferenceFromOutside(arrRef(intCheck))
                        blnFound = True
                        Exit For
                    End If
                End If

            End If
        Next
        If Not blnFound Then
            ' When nothing earlier qualifies, this falls back to the last element at UBound,
            ' provided it is not completed, frozen or informational and passes
            ' IsThisValidReferenceToHighlight. With UBound 5 that is index 5.
            If arrRef(j).Operation <> RENVIVANReference.OperationEnum.Completed AndAlso Not arrRef(j).FreezeData AndAlso arrRef(j).RefType <> RENVIVANReference.ReferenceTypeEnum.Informational AndAlso Me.IsThisValidReferenceToHighlight(arrRef(j)) Then
                HighlightReference(arrRef(j).ID)
                objRENVIVAN.SelectReferenceFromOutside(arrRef(j))
                blnFound = True
            End If
        End If
        arrRef = Nothing

    End Sub

    ''' <summary>
    ''' Reads the page at objSD.SourceDocCurPageIndex, not intSelectedPageIndex. The first pass
    ''' honours RemoveFocus. The second pass runs only if the first finds nothing, and it takes the
    ''' first open, unfrozen, non-informational entry regardless of RemoveFocus or uncertainty. Here
    ''' the reference is selected before it is highlighted, the reverse of the order used elsewhere.
    ''' </summary>
    Public Sub SelectFirstOpenReferenceOnPage()

        Dim objPage As RENVIVANPage
        Dim objSelectedRENVIVANReference As RENVIVANReference

        Dim i As Integer

        Dim blnFound As Boolean = False
        Dim intRemoveFocus As Integer


        objPage = objRENVIVAN.objEngagement.arrRENVIVANPage(objRENVIVAN.objSD.SourceDocCurPageIndex)
        DoSortNew(objPage.arrRENVIVANReference)

        For i = 1 To UBound(objPage.arrRENVIVANReference)
            If objPage.arrRENVIVANReference(i).Operation <> RENVIVANReference.OperationEnum.Completed Then
                objSelectedRENVIVANReference = objPage.arrRENVIVANReference(i)


                ' When the call comes from the service center or InSPVerification is "Y" in any
                ' case, RemoveFocus is ignored by treating it as 0.
                If (FromServiceCenter = True) Or LCase(objEngagement.InSPVerification) = LCase("Y") Then
                    intRemoveFocus = 0
                Else
                    intRemoveFocus = objSelectedRENVIVANReference.RemoveFocus
                End If
                If Not objSelectedRENVIVANReference Is Nothing Then

                    If Not objSelectedRENVIVANReference.FreezeData Then
                        ' An entry is skipped when it is informational, or when RemoveFocus is 1
                        ' and it lacks unverified uncertain characters. Example: RemoveFocus 1
                        ' with UnCertainChar 2 and Verified "N" is selected. The same entry with
                        ' UnCertainChar 0 is skipped here but can still be picked by the fallback
                        ' pass.
                        If Not ((intRemoveFocus = 1 And Not (objSelectedRENVIVANReference.UnCertainChar > 0 And objSelectedRENVIVANReference.Verified = "N")) Or objSelectedRENVIVANReference.RefType = RENVIVANReference.ReferenceTypeEnum.Informational) Then

                            SelectReferenceFromOutside(objSelectedRENVIVANReference)
                            HighlightReference(objSelectedRENVIVANReference.ID)
                            blnFound = True
                            Exit For
                        End If
                    End If
                End If
            End If
        Next
        If blnFound = False Then
            For i = 1 To UBound(objPage.arrRENVIVANReference)
                If Not objPage.arrRENVIVANReference(i).Operation = RENVIVANReference.OperationEnum.Completed Then

                    objSelectedRENVIVANReference = objPage.arrRENVIVANReference(i)

                    If Not objSelectedRENVIVANReference Is Nothing Then

                        If Not objSelectedRENVIVANReference.FreezeData And objSelectedRENVIVANReference.Operation <> RENVIVANReference.OperationEnum.Completed And Not objSelectedRENVIVANReference.RefType = RENVIVANReference.ReferenceTypeEnum.Informational Then
                            SelectReferenceFromOutside(objSelectedRENVIVANReference)
                            HighlightReference(objSelectedRENVIVANReference.ID)
                            Exit For
                        End If

                    End If
                End If
            Next

        End If
        objSelectedRENVIVANReference = Nothing
        objPage = Nothing

    End Sub

#Region "Timer Events"

    ''' <summary>
    ''' Stops itself first, so each start yields one tick. In correction mode it reruns the
    ''' first-uncertain search. Otherwise it applies the stored objNextReference once and then
    ''' clears it. Any exception is swallowed silently.
    ''' </summary>
    Private Sub Timer_PageChange_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_PageChange.Tick
        Try
            Timer_PageChange.Stop()
            If blnInCorrection Then
                HighlightFirstUncertainField(False, False)
            Else

                If Not objNextReference Is Nothing Then
                    SelectReferenceFromOutside(objNextReference)
                    HighlightReference(objNextReference.ID)
                    objNextReference = Nothing
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Also one-shot: it continues the uncertain-field search from the stored ObjSelRef and then
    ''' clears it, so later ticks do nothing until a new reference is stored. Exceptions are
    ''' swallowed.
    ''' </summary>
    Private Sub Timer_Field_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_Field.Tick
        Try
            Me.Timer_Field.Stop()
            If Not ObjSelRef Is Nothing Then
                HighlightNextUnceratinField(ObjSelRef, False, False)
                ObjSelRef = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Key Functions"

    ''' <summary>
    ''' In SP verification every reference passes. Otherwise a reference passes only if its verified
    ''' value is blank after trimming.
    ''' </summary>
    Private Function IsThisValidReferenceToHighlight(ByVal tmpRef As RENVIVANReference) As Boolean
        Dim blnIsThisValidReferenceToHighlight As Boolean = False
        If Not (objRENVIVAN.OperationType = OperationTypeEnum.SPVerification) Then
            If Trim(tmpRef.VerifiedValue) = "" Then
                blnIsThisValidReferenceToHighlight = True
            End If
        Else
            blnIsThisValidReferenceToHighlight = True
        End If
        Return blnIsThisValidReferenceToHighlight
    End Function

#End Region

End Class

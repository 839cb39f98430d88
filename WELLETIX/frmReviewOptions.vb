''' <summary>
''' Lets the user choose whether to move to the next page after sign-off, and keeps that choice in
''' shared flags: blnMoveNextPageP for a preparer and blnMoveNextPageR otherwise, with
''' blnUserPreparer picking which one. When objEMA is Nothing, the options are loaded and saved
''' through objRENVIVAN. blnFormLoad stays True while the form is open.
''' </summary>
Public Class frmReviewOptions

    Private Sub frmReviewOptions_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        blnFormLoad = False

    End Sub

    Private Sub frmReviewOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        blnFormLoad = True

        ' Both branches set the same title and the same suffixes, so the user's role does not
        ' change the captions.
        If blnUserPreparer = True Then

            Me.Text = "Review Options"
            RbtnMoveNext.Text = RbtnMoveNext.Text & " Signed Off"
            RbtnDoNot.Text = RbtnDoNot.Text & " Signed Off"

        Else
            Me.Text = "Review Options"
            RbtnMoveNext.Text = RbtnMoveNext.Text & " Signed Off"
            RbtnDoNot.Text = RbtnDoNot.Text & " Signed Off"

        End If

        ' Without objEMA the options are reloaded through objRENVIVAN and only the preparer flag picks
        ' the button, whatever the role; the role-based branch below is skipped.
        If Not (objEMA Is Nothing) Then
        Else
            objRENVIVAN.LoadReviewOptions()

            If blnMoveNextPageP = True Then
                RbtnMoveNext.Checked = True
                RbtnDoNot.Checked = False
            Else
                RbtnMoveNext.Checked = False
                RbtnDoNot.Checked = True
            End If
            Exit Sub
        End If

        ' The role picks which flag sets the buttons. For example, a reviewer (blnUserPreparer
        ' False) with blnMoveNextPageR True gets RbtnMoveNext checked. The four branches cover
        ' every pair of Boolean values, so the final Else is not reached.
        If blnUserPreparer = True And blnMoveNextPageP = True Then
            RbtnMoveNext.Checked = True
            RbtnDoNot.Checked = False
        ElseIf blnUserPreparer = False And blnMoveNextPageR = True Then
            RbtnMoveNext.Checked = True
            RbtnDoNot.Checked = False
        ElseIf blnUserPreparer = True And blnMoveNextPageP = False Then
            RbtnDoNot.Checked = True
            RbtnMoveNext.Checked = False
            blnMoveNextPageP = False

        ElseIf blnUserPreparer = False And blnMoveNextPageR = False Then
            RbtnDoNot.Checked = True
            RbtnMoveNext.Checked = False
            blnMoveNextPageR = False
        Else
            RbtnDoNot.Checked = True
            RbtnMoveNext.Checked = False
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing here leaves the shared flags unchanged, so the earlier choice stays in effect.
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If RbtnMoveNext.Checked = True And blnUserPreparer = True Then
            blnMoveNextPageP = True
        ElseIf RbtnMoveNext.Checked = True And blnUserPreparer = False Then
            blnMoveNextPageR = True
        End If
        If RbtnDoNot.Checked = True And blnUserPreparer = True Then
            blnMoveNextPageP = False
        ElseIf RbtnDoNot.Checked = True And blnUserPreparer = False Then
            blnMoveNextPageR = False
        End If

        ' Without objEMA, blnMoveNextPageP is overwritten from the buttons whatever the role
        ' before the options are saved. This means a reviewer's choice also ends up in the
        ' preparer flag.
        If Not (objEMA Is Nothing) Then
        Else
            If RbtnMoveNext.Checked = True Then
                blnMoveNextPageP = True
            Else
                blnMoveNextPageP = False
            End If

            objRENVIVAN.SaveReviewoptions()

        End If
        Me.Close()
    End Sub
End Class

' Draws one translucent rectangle over a page image for the reference held in the control's Tag,
' and lets the user select, move and resize it. The Load handler builds a container PictureBox
' that holds the colored highlight label, a small corner resize handle and a tick label, then
' sizes the control from that container. Colors come from the reference's verification, data-entry
' and duplicate fields and from whether the page was reviewed. Mouse handlers on the label start
' drag-and-drop moves or Ctrl-drag resizes, and handlers on the corner handle resize; releasing
' the handle writes the new bounds back to the Tag. Selection, redraw and lock checks go through
' the shared CommonCode.objRENVIVAN object and its current source document objSD, which
' ActivateMySourceDoc points at this control's grandparent.
Imports System.Windows.Forms.UserControl

Imports PVPLibrary
Public Class UCSPVHighlight
    ''' <summary>
    ''' Set by a Ctrl-press near the label's bottom-right corner or by a press on the resize handle,
    ''' and cleared by either mouse-up handler; it gates the resize branches of both MouseMove
    ''' handlers.
    ''' </summary>
    Private blnDoResize As Boolean = False
    Private intHeaderHeight As Integer = 13
    ''' <summary>
    ''' Distance above the highlight's bottom at which the resize handle's top is placed; for
    ''' example, a height of 40 puts the handle at 35. When the highlight is no taller than this,
    ''' the handle goes to the top instead.
    ''' </summary>
    Private intFooterHeight As Integer = 5
    ''' <summary>
    ''' Highlight label size in pixels, applied in DrawHighlight. The defaults of 100 remain only
    ''' when the parameterless constructor is used.
    ''' </summary>
    Private intWidth As Integer = 100
    Private intHeight As Integer = 100
    Private strText As String = ""
    Private objLabel As Label
    Private objTextBox As TextBox
    Private objPictureClose As PictureBox
    ''' <summary>
    ''' Corner resize handle created in DrawHighlight. Its back color follows the label's at the end
    ''' of DrawHighlight and on deselect.
    ''' </summary>
    Public objPictureResize As PictureBox
    ''' <summary>
    ''' Container created in Load that holds the label, the handle and the tick label; its size
    ''' drives the control's own size.
    ''' </summary>
    Private objPicture As PictureBox
    ''' <summary>
    ''' The colored, semi-transparent rectangle that receives the click, drag and Ctrl-resize mouse
    ''' events.
    ''' </summary>
    Public objHighlightLabel As Label
    ''' <summary>
    ''' Shows the auto-verified tick image; without an image it only reserves 13 pixels of width.
    ''' </summary>
    Private objTickLabel As Label
    ''' <summary>
    ''' One ToolTip reused by the hover handler, so each hover resets the label's text instead of
    ''' adding another tooltip.
    ''' </summary>
    Private t As New ToolTip
    ''' <summary>
    ''' True while SelectReference's enlargement is in place, so DeSelectReference undoes the
    ''' offsets only when they were applied.
    ''' </summary>
    Private blnIncreaseSize As Boolean = False
    ''' <summary>
    ''' Set once SelectDeselectLabel has widened objPicture for the tick image; nothing in this
    ''' class resets it.
    ''' </summary>
    Private blnTickSizeAdded As Boolean = False

    ''' <summary>
    ''' The transparency style has to be enabled before a translucent BackColor is assigned, since a
    ''' UserControl otherwise rejects transparent colors.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        ' Alpha 80 over a transparent base; Load later replaces this with a fully transparent back
        ' color.
        Me.BackColor = System.Drawing.Color.FromArgb(80, Color.Transparent)
    End Sub

    ''' <summary>
    ''' Me.New() runs first so the transparency style and back color are in place before size and
    ''' review state are stored.
    ''' </summary>
    Public Sub New(ByVal intWidth As Integer, ByVal intHeight As Integer, ByVal blnIsReviewed As Boolean)
        Me.New()
        Me.intWidth = intWidth
        Me.intHeight = intHeight
        ' The review flag decides in DrawHighlight whether review-based or verification-based
        ' coloring wins.
        Me.blnPageReviewed = blnIsReviewed
    End Sub

    ''' <summary>
    ''' The children are built when the control loads, not when it is constructed, so the Tag and
    ''' the sizing fields must be set between the two.
    ''' </summary>
    Private Sub UCHighlight_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            objPicture = New PictureBox
            objPicture.BackColor = Color.Transparent
            DrawHighlight(Me.objPicture)
            Me.Controls.Add(Me.objPicture)
            ' The control ends up one pixel narrower than its container; for example, a 104-pixel
            ' container gives a width of 103.
            Me.Width = objPicture.Width - 1
            Me.Height = objPicture.Height
            Me.BackColor = Color.Transparent
            ' Brought to the front so a newly loaded highlight draws above the ones loaded before
            ' it.
            Me.BringToFront()
            Me.SuspendLayout()
            Me.ResumeLayout()
        Catch ex As Exception
            ' Exceptions are passed to CommonCode.WriteErrorInFile and not rethrown, so a failure
            ' part-way leaves whatever children were already added.
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the label, the handle and the tick label inside objPic and picks the colors. The
    ''' container width grows by the handle width and the tick width, then loses the tick width
    ''' again unless the reference is auto-verified. Example with width 100 and no tick image: 100,
    ''' plus 5 gives 105, plus 13 minus 1 gives 117, minus 13 gives 104.
    ''' </summary>
    Private Sub DrawHighlight(ByVal objPic As PictureBox)
        Try

            ' A new label is created on each call; its vertical position is set further down to 2.
            objHighlightLabel = New Label
            objHighlightLabel.Left = 0
            objHighlightLabel.Width = Me.intWidth
            objHighlightLabel.Height = Me.intHeight

            objPic.Width = objHighlightLabel.Width
            objPic.Height = objHighlightLabel.Height

            ' Me.Tag must already hold an RENVIVANReference when Load runs, since it is cast here and
            ' read late-bound below. On a locked reference no handlers are attached, so the
            ' highlight cannot be clicked, dragged, resized or hovered.
            If CommonCode.objRENVIVAN.ReferenceNeedsLock(CType(Me.Tag, RENVIVANReference)) = False Then

                AddHandler objHighlightLabel.MouseClick, AddressOf objLabelone_Click
                AddHandler objHighlightLabel.MouseHover, AddressOf objLabelone_MouseHover
                AddHandler objHighlightLabel.MouseUp, AddressOf objLabelone_MouseUp
                AddHandler objHighlightLabel.MouseMove, AddressOf objLabelone_MouseMove
                AddHandler objHighlightLabel.MouseDown, AddressOf objLabelone_MouseDown
                AddHandler objHighlightLabel.QueryContinueDrag, AddressOf objlabelone_QueryContinueDrag
            End If
            objPic.Controls.Add(objHighlightLabel)

            ' Resize handle in the corner of the highlight
            objPictureResize = New PictureBox

            ' Gold at alpha 100 is only a starting value; the handle takes the label's final color
            ' at the end of this method.
            objPictureResize.BackColor = Color.FromArgb(100, Color.Gold)
            objPictureResize.Width = intResizeWidth
            objPictureResize.Height = intResizeHeight
            ' to ensure that corner is visible even on very short highlights
            If intFooterHeight < intHeight Then
                objPictureResize.Top = intHeight - intFooterHeight
            Else
                objPictureResize.Top = 0
            End If
            ' The handle's right edge is aligned with the label's right edge, so it overlaps the
            ' label's corner; with width 100 and size 5, Left is 95.
            objPictureResize.Left = objHighlightLabel.Right - intResizeWidth
            objPic.Width = objPic.Width + intResizeWidth
            If CommonCode.objRENVIVAN.ReferenceNeedsLock(CType(Me.Tag, RENVIVANReference)) = False Then
                AddHandler objPictureResize.MouseDown, AddressOf HighlightResize_MouseDown
                AddHandler objPictureResize.MouseMove, AddressOf HighlightResize_MouseMove
                AddHandler objPictureResize.MouseUp, AddressOf HighlightResize_MouseUp
                AddHandler objPictureResize.MouseHover, AddressOf HighlightResize_MouseHover
                AddHandler objPictureResize.MouseEnter, AddressOf HighlightResize_MouseEnter
            End If
            objPic.Controls.Add(objPictureResize)
            ' Kept above the label so that presses in the corner reach the handle and not the
            ' label.
            objPictureResize.BringToFront()

            objTickLabel = New Label
            ' This Top uses the label's default height and is overwritten below once the highlight
            ' label's Top is fixed.
            objTickLabel.Top = objHighlightLabel.Top - objTickLabel.Height - 1
            objTickLabel.Left = objHighlightLabel.Right + 2
            objTickLabel.BackColor = System.Drawing.Color.Transparent
            ' Width 13 is reserved even without an image; the block near the end removes it again
            ' unless the reference is auto-verified.
            objTickLabel.Width = 13
            objPic.Controls.Add(Me.objTickLabel)

            'this block of code adds the tick mark image on the corner of the highlight,
            'if verified or autoverified.

            If Me.Tag.AutoVerified.ToUpper() = "Y" Or _
               Me.Tag.Verified.ToUpper() = "Y" Or _
               Me.Tag.Verified.ToUpper() = "S" Or _
               Me.Tag.UncertainChar = 0 Then

                ' Aqua marks a reference tied to a form field whose data entry is not done, and
                ' light green marks the others. The duplicate test below overrides both with a
                ' more opaque dark green.
                If (Me.Tag.EngFormFieldID > 0 And Not Me.Tag.DataEntryDone = 1) Then
                    objHighlightLabel.BackColor = Color.FromArgb(100, Color.Aqua)
                Else
                    objHighlightLabel.BackColor = Color.FromArgb(100, Color.LightGreen)
                End If
                If (Me.Tag.DuplicatePageID <> 0 And Me.Tag.ISDuplicate = "Y" And Me.Tag.PSIdentifier <> "" And Me.Tag.EngFormFieldID = 0) Then
                    objHighlightLabel.BackColor = Color.FromArgb(210, Color.DarkGreen)
                End If

                If Me.Tag.AutoVerified.ToUpper() = "Y" Then
                    ' The tick image is read from an embedded resource, and the label takes the
                    ' image's size so the width added to the container matches it.
                    objTickLabel.Image = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("WELLETIX.AutoTick.gif"))
                    objTickLabel.Width = objTickLabel.Image.Width
                    objTickLabel.Height = objTickLabel.Image.Height
                ElseIf (Me.Tag.Verified.ToUpper() = "Y") Then
                End If

            Else
                ' On an unreviewed page an unverified reference is gold, or light green when the
                ' page is superseded. On a reviewed page the color is left to the review block
                ' below.
                If blnPageReviewed = False Then
                    If Not CommonCode.objRENVIVAN.IsSupercededPage Then
                        objHighlightLabel.BackColor = Color.FromArgb(100, Color.Gold)
                    Else
                        objHighlightLabel.BackColor = Color.FromArgb(100, Color.LightGreen)
                    End If
                    objHighlightLabel.Top = 0
                End If
            End If
            ' Adds the tick label's width, less one pixel of overlap, to the container.
            objPic.Width = objPic.Width + objTickLabel.Width - 1
            ' Evaluates to 2 for any height, so the label sits 2 pixels down and the tick label 4.
            objHighlightLabel.Top = objPic.Height - (objPic.Height - 2)
            objTickLabel.Top = objHighlightLabel.Top + 2
            objTickLabel.BringToFront()
            ' On a reviewed page these colors replace the verification-based ones: aqua for
            ' pending form-field entry, dark green for a qualifying duplicate, otherwise light
            ' green.
            If blnPageReviewed = True Then
                If ((Me.Tag.EngFormFieldID > 0) And (Not Me.Tag.DataEntryDone = 1)) Then
                    objHighlightLabel.BackColor = Color.FromArgb(100, Color.Aqua)
                Else
                    If (Me.Tag.DuplicatePageID <> 0 And Me.Tag.ISDuplicate = "Y" And Me.Tag.PSIdentifier <> "" And Me.Tag.EngFormFieldID = 0) Then
                        objHighlightLabel.BackColor = Color.FromArgb(210, Color.DarkGreen)
                    Else
                        objHighlightLabel.BackColor = Color.FromArgb(100, Color.LightGreen)
                    End If
                End If

                If IsNothing(objTickLabel) Then
                    objTickLabel = New Label

                    objTickLabel.Top = 0
                    objTickLabel.Left = objHighlightLabel.Right - 1

                    objTickLabel.Width = objTickLabel.Image.Width
                    objTickLabel.Height = objTickLabel.Image.Height
                    objPic.Width = objPic.Width + objTickLabel.Width - 1

                    objPic.Controls.Add(Me.objTickLabel)
                    objTickLabel.BringToFront()
                End If
            End If
            ' Takes back the reserved tick width when no auto-verified tick image is shown.
            If Me.Tag.AutoVerified.ToUpper() <> "Y" Then
                objPic.Width = objPic.Width - objTickLabel.Width
            End If

            ' A Verified value of "S" gets an opaque light green that overrides every earlier
            ' choice.
            If Me.Tag.Verified.ToUpper() = "S" Then
                objHighlightLabel.BackColor = Color.LightGreen
            End If
            ' The handle copies the label's final color so the corner looks like part of the
            ' highlight.
            objPictureResize.BackColor = objHighlightLabel.BackColor
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Attaches Picture_Click and Picture_MouseDown to the given PictureBox, but only for a
    ''' reference that is not locked.
    ''' </summary>
    Private Sub AddEventsToPicture(ByVal obj As PictureBox)
        If CommonCode.objRENVIVAN.ReferenceNeedsLock(CType(Me.Tag, RENVIVANReference)) = False Then
            AddHandler obj.Click, AddressOf Picture_Click
            AddHandler obj.MouseDown, AddressOf Picture_MouseDown
        End If

    End Sub
    ''' <summary>
    ''' MouseDown runs first and points objSD at this control's source document. This handler then
    ''' clears two shared flags and asks that document to select this highlight.
    ''' </summary>
    Private Sub objLabelone_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.Focus()
        CommonCode.objRENVIVAN.blnIsAnyValidationFailed = False
        CommonCode.objRENVIVAN.blnPopulatevalue = False
        CommonCode.objRENVIVAN.objSD.SelectReference(Me)
    End Sub

    ''' <summary>
    ''' Stops on its first tick, so each Start yields at most one tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Stop()
    End Sub

    ''' <summary>
    ''' Values other than 0 and 1 change nothing.
    ''' </summary>
    Public Sub SelectDeselectLabel(ByVal intSelect As Integer)
        '1. select
        '0. Deselect
        Select Case intSelect
            Case 1
                If Not IsNothing(Me.objHighlightLabel) Then

                    Me.objHighlightLabel.BorderStyle = BorderStyle.FixedSingle

                    Me.BringToFront()

                    ' Only verified or auto-verified references get the tick layout; the others
                    ' have their label moved to the top.
                    If Me.Tag.AutoVerified.ToUpper() = "Y" Or _
                     Me.Tag.Verified.ToUpper() = "Y" Then

                        If Me.Tag.AutoVerified.ToUpper() = "Y" Then
                            If objTickLabel.Image Is Nothing Then objTickLabel.Image = New Bitmap(Me.GetType.Assembly.GetManifestResourceStream("WELLETIX.AutoTick.gif"))
                            objTickLabel.Width = objTickLabel.Image.Width
                            objTickLabel.Height = objTickLabel.Image.Height
                        ElseIf (Me.Tag.Verified.ToUpper() = "Y") Then
                        End If
                        ' Sizes are added to the current size rather than set, so they are added
                        ' only on the first select call on a verified reference.
                        If Not blnTickSizeAdded Then
                            objPicture.Width = objPicture.Width + objTickLabel.Width - 1
                            ' Height / 2 is a Double, so the sum is rounded when it is stored. For
                            ' example, 100 + 13 / 2 - 3 = 103.5 is stored as 104.
                            objPicture.Height = objPicture.Height + objTickLabel.Height / 2 - 3
                            blnTickSizeAdded = True
                        End If
                        objTickLabel.BringToFront()

                        ' As in DrawHighlight, this is always 2.
                        objHighlightLabel.Top = objPicture.Height - (objPicture.Height - 2)
                        objTickLabel.Top = objHighlightLabel.Top + 2
                    Else
                        objHighlightLabel.Top = 0
                    End If
                End If
            ' Restores the unselected colors on both the label and the handle. Form-field state is
            ' checked first, then verification, then the superseded-page state; the duplicate rule
            ' is applied last and overrides all of them. Unlike DrawHighlight, this does not
            ' consult blnPageReviewed.
            Case 0
                If blnIncreaseSize = True Then
                End If
                If Not IsNothing(Me.objHighlightLabel) Then
                    Me.objHighlightLabel.BorderStyle = BorderStyle.None

                    If Me.Tag.EngFormFieldID > 0 Then
                        If (Not Me.Tag.DataEntryDone = 1) Then
                            Me.objHighlightLabel.BackColor = Color.FromArgb(100, Color.Aqua)
                            Me.objPictureResize.BackColor = Color.FromArgb(100, Color.Aqua)
                        Else
                            Me.objHighlightLabel.BackColor = Color.FromArgb(100, Color.LightGreen)
                            Me.objPictureResize.BackColor = Color.FromArgb(100, Color.LightGreen)
                        End If
                    Else
                        If Me.Tag.AutoVerified.ToUpper() = "Y" Or _
                         Me.Tag.Verified.ToUpper() = "Y" Or _
                         Me.Tag.Verified.ToUpper() = "S" Or _
                         Me.Tag.UnCertainChar = 0 Then
                            Me.objHighlightLabel.BackColor = Color.FromArgb(100, Color.LightGreen)
                            Me.objPictureResize.BackColor = Color.FromArgb(100, Color.LightGreen)

                        Else
                            If CommonCode.objRENVIVAN.IsSupercededPage Then
                                Me.objHighlightLabel.BackColor = Color.FromArgb(100, Color.LightGreen)
                                Me.objPictureResize.BackColor = Color.FromArgb(100, Color.LightGreen)
                            Else
                                Me.objHighlightLabel.BackColor = Color.FromArgb(100, Color.Gold)
                                Me.objPictureResize.BackColor = Color.FromArgb(100, Color.Gold)
                            End If


                        End If
                    End If

                    If (Me.Tag.DuplicatePageID <> 0 And Me.Tag.isDuplicate = "Y" And Me.Tag.PSIdentifier <> "" And Me.Tag.EngFormFieldID = 0) Then
                        Me.objHighlightLabel.BackColor = Color.FromArgb(210, Color.DarkGreen)
                        Me.objPictureResize.BackColor = Color.FromArgb(210, Color.DarkGreen)
                    End If
                End If
        End Select

    End Sub

    Private Sub Picture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try

    End Sub

    ''' <summary>
    ''' Points the shared objSD at this control's source document before the drag starts. DoDragDrop
    ''' does not return until the drop or cancel.
    ''' </summary>
    Private Sub Picture_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Try

            Me.ActivateMySourceDoc()
            Me.DoDragDrop(Me, DragDropEffects.Move)
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try

    End Sub

    ''' <summary>
    ''' Grows the control and the container around the highlight. For example, a control at (50, 50)
    ''' sized 103x40 becomes (45, 45) sized 109x50. Each call adds the growth again; blnIncreaseSize
    ''' only records that there is a growth to undo.
    ''' </summary>
    Public Sub SelectReference()
        Me.Left = Me.Left - 5
        Me.Top = Me.Top - 5
        Me.Width = Me.Width + 6
        Me.Height = Me.Height + 10
        blnIncreaseSize = True
        Me.objPicture.Width = Me.objPicture.Width + 6
        Me.objPicture.Height = Me.objPicture.Height + 10
        Me.objPicture.BorderStyle = BorderStyle.FixedSingle
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Reverses exactly the offsets that SelectReference applied and sends the control back. The
    ''' border is cleared even when there was nothing to undo.
    ''' </summary>
    Public Sub DeSelectReference()
        If blnIncreaseSize = True Then
            Me.Left = Me.Left + 5
            Me.Top = Me.Top + 5
            Me.Width = Me.Width - 6
            Me.Height = Me.Height - 10

            blnIncreaseSize = True
            Me.objPicture.Width = Me.objPicture.Width - 6
            Me.objPicture.Height = Me.objPicture.Height - 10
            blnIncreaseSize = False

            Me.SendToBack()
        End If
        Me.objPicture.BorderStyle = BorderStyle.None
    End Sub
    ''' <summary>
    ''' Passing 1 means reviewed and gives light green, and any other value gives gold. A form field
    ''' with pending data entry stays aqua in both cases. Only the label changes; the handle keeps
    ''' its color.
    ''' </summary>
    Public Sub ChangeColor(ByVal intReview As Integer)
        If intReview = 1 Then
            If (Me.Tag.EngFormFieldID > 0 And Not Me.Tag.DataEntryDone = 1) Then
                objHighlightLabel.BackColor = Color.FromArgb(100, Color.Aqua)
            Else
                objHighlightLabel.BackColor = Color.FromArgb(100, Color.LightGreen)
            End If
        Else
            If (Me.Tag.EngFormFieldID > 0 And Not Me.Tag.DataEntryDone = 1) Then
                objHighlightLabel.BackColor = Color.FromArgb(100, Color.Aqua)
            Else
                objHighlightLabel.BackColor = Color.FromArgb(100, Color.Gold)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Changes objSD only when the grandparent is a UCSPVSourceDoc; otherwise the previous source
    ''' document stays current.
    ''' </summary>
    Private Sub ActivateMySourceDoc()
        If Not Me.Parent Is Nothing AndAlso Not Me.Parent.Parent Is Nothing Then
            If TypeOf Me.Parent.Parent Is UCSPVSourceDoc Then
                CommonCode.objRENVIVAN.objSD = CType(Me.Parent.Parent, UCSPVSourceDoc)
            End If
        End If
    End Sub

    ''' <summary>
    ''' QueryContinueDrag fires repeatedly during a drag. Only the final Drop or Cancel reselects
    ''' this highlight through the current source document.
    ''' </summary>
    Private Sub objlabelone_QueryContinueDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs)
        Try

            If e.Action = System.Windows.Forms.DragAction.Drop Or e.Action = System.Windows.Forms.DragAction.Cancel Then
                CommonCode.objRENVIVAN.objSD.SelectReference(Me)
            End If
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try

    End Sub

    ''' <summary>
    ''' Only mouse-ups on the control itself arrive here, not those on the child label or handle.
    ''' </summary>
    Private Sub UCSPVHighlight_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If CommonCode.objRENVIVAN.objSD IsNot Nothing Then
            CommonCode.objRENVIVAN.objSD.RedrawAllConcernedSourceDocumentsVW("") 'make sure that if other source documents are also loaded they also redraw
        End If
    End Sub

    ''' <summary>
    ''' Handles drags in which this control is the source, as when Me.DoDragDrop is called in this
    ''' class, and reselects it on drop or cancel.
    ''' </summary>
    Private Sub UCHighlight_QueryContinueDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles Me.QueryContinueDrag
        Try

            If e.Action = System.Windows.Forms.DragAction.Drop Or e.Action = System.Windows.Forms.DragAction.Cancel Then
                CommonCode.objRENVIVAN.objSD.SelectReference(Me)
            End If
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

#Region "Drag state"
    'Resolves the error when the mouse takes a long time in a DragDrop operation.
    Dim iDragging As Boolean
    ''' <summary>
    ''' Press position in label coordinates. A later move must differ from it in both X and Y before
    ''' a drag starts.
    ''' </summary>
    Dim intLeft As Integer
    Dim intTop As Integer
#End Region

    ''' <summary>
    ''' Size of the corner handle; the same width is also added to the container in DrawHighlight.
    ''' </summary>
    Dim intResizeWidth As Integer = 5
    Dim intResizeHeight As Integer = 5

    ''' <summary>
    ''' The modifier test is an exact match, so Ctrl with Shift counts as no Ctrl and arms a drag.
    ''' With Ctrl alone, a resize starts only within 10 pixels of the label's bottom-right corner.
    ''' For example, with width 100, height 40 and Top 2, Bottom is 42, so a press at (95, 35) gives
    ''' 5 and 7 and starts a resize.
    ''' </summary>
    Private Sub objLabelone_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Me.ActivateMySourceDoc()
            If Not Control.ModifierKeys = Keys.Control Then
                iDragging = True
                intLeft = e.X
                intTop = e.Y
            Else
                If objHighlightLabel.Right - e.X < 10 And objHighlightLabel.Bottom - e.Y < 10 Then
                    blnDoResize = True
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.SizeNWSE
                End If
            End If
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try
    End Sub


    ''' <summary>
    ''' A Ctrl-resize sizes the label from the pointer's position relative to this control's
    ''' top-left in parent coordinates. For example, Left 50 and a pointer at X 180 give a width of
    ''' 130. Ctrl must stay held, and Exit Sub keeps the drag test below from running.
    ''' </summary>
    Private Sub objLabelone_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If blnDoResize And Control.ModifierKeys = Keys.Control Then
                Dim intNewWidth As Integer = Me.Parent.PointToClient(Control.MousePosition).X - Me.Left
                Dim intNewHeight As Integer = Me.Parent.PointToClient(Control.MousePosition).Y - Me.Top

                objHighlightLabel.Width = intNewWidth
                objHighlightLabel.Height = intNewHeight
                objPicture.Width = objHighlightLabel.Width
                objPicture.Height = objHighlightLabel.Height
                If Not objTickLabel Is Nothing Then
                    objPicture.Width = objPicture.Width + objTickLabel.Width
                    objTickLabel.Left = objHighlightLabel.Right - 1
                End If

                Me.Width = objPicture.Width
                Me.Height = objPicture.Height
                Exit Sub
            End If
            ' A drag needs the left button, an armed press and a change in both coordinates, so a
            ' purely horizontal or vertical move does not start one.
            If e.Button = Windows.Forms.MouseButtons.Left And iDragging And intLeft <> e.X And intTop <> e.Y Then
                ' The sender is read late-bound; its selection border is cleared before the drag
                ' begins.
                If sender.BorderStyle = BorderStyle.FixedSingle Then
                    sender.BorderStyle = BorderStyle.None
                End If
                ' Blocks until the drop or cancel; QueryContinueDrag handles the reselection.
                Me.DoDragDrop(Me, DragDropEffects.Move)
            End If
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Same bookkeeping as objLabelone_MouseUp, but it does not end a resize or reset the cursor.
    ''' </summary>
    Private Sub objLabeltwo_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                iDragging = False
                intLeft = e.X
                intTop = e.Y
            End If
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Same drag test as objLabelone_MouseMove, without the Ctrl-resize branch.
    ''' </summary>
    Private Sub objLabeltwo_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try

            If e.Button = Windows.Forms.MouseButtons.Left And iDragging And intLeft <> e.X And intTop <> e.Y Then
                Me.DoDragDrop(Me, DragDropEffects.Move)
            End If
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    ''' <summary>
    ''' A left-button release disarms the drag. Any release ends a resize and restores the default
    ''' cursor.
    ''' </summary>
    Private Sub objLabelone_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                iDragging = False
                intLeft = e.X
                intTop = e.Y
            End If
            blnDoResize = False
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    ''' <summary>
    ''' A press on the corner handle arms a resize without needing Ctrl.
    ''' </summary>
    Public Sub HighlightResize_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            blnDoResize = True
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.SizeNWSE
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Sizes the label from the pointer's offset from the label's top-left corner, and only when
    ''' both offsets exceed 10 pixels. Each side is capped at two pixels less than the source
    ''' document's PictureBox1. Example with a tick label of 13x13: a size of 150x60 gives a
    ''' container of 150 + 2 + 13 - 1 = 164 by 60 + 6.5 - 3 = 63.5, stored as 64, and a control
    ''' height of 62.
    ''' </summary>
    Public Sub HighlightResize_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If blnDoResize = True Then


                Dim objPicTemp As PictureBox = CType(sender, PictureBox)
                Dim objPicTemp1 As PictureBox = CType(objPicTemp.Parent, PictureBox)
                Dim mPoint As System.Drawing.Point = System.Windows.Forms.Control.MousePosition
                mPoint = New Point(mPoint.X, mPoint.Y)

                ' The handle must still sit inside a PictureBox; otherwise the move is ignored.
                If objPicTemp1 Is Nothing Then Exit Sub
                If objPicTemp1.Parent.PointToClient(mPoint).X - objHighlightLabel.Left > 10 And objHighlightLabel.Parent.PointToClient(mPoint).Y - objHighlightLabel.Top > 10 Then
                    Dim intNewWidth As Integer = objPicTemp1.Parent.PointToClient(mPoint).X - objHighlightLabel.Left
                    Dim intNewheight As Integer = objPicTemp1.Parent.PointToClient(mPoint).Y - objHighlightLabel.Top
                    If intNewWidth > CommonCode.objRENVIVAN.objSD.PictureBox1.Width Then
                        intNewWidth = CommonCode.objRENVIVAN.objSD.PictureBox1.Width - 2
                    End If

                    If intNewheight > CommonCode.objRENVIVAN.objSD.PictureBox1.Height Then
                        intNewheight = CommonCode.objRENVIVAN.objSD.PictureBox1.Height - 2
                    End If

                    objHighlightLabel.Width = intNewWidth
                    objHighlightLabel.Height = intNewheight
                    If IsNothing(objTickLabel) Then
                        objPicTemp1.Width = objHighlightLabel.Width + 2 - 1
                        objPicTemp1.Height = objHighlightLabel.Height
                    Else
                        objPicTemp1.Width = objHighlightLabel.Width + 2 + objTickLabel.Width - 1
                        objPicTemp1.Height = objHighlightLabel.Height + objTickLabel.Height / 2 - 3
                        objTickLabel.Left = objHighlightLabel.Right + 2
                    End If
                    ' to ensure that corner is visible even on very short highlights
                    If intFooterHeight < intNewheight Then
                        objPictureResize.Top = intNewheight - intFooterHeight
                    Else
                        objPictureResize.Top = 0
                    End If
                    Me.Width = objPicTemp1.Width
                    Me.Height = objPicTemp1.Height - 2

                    ' Here the handle's Left is one pixel further in than it was at creation.
                    objPictureResize.Left = objHighlightLabel.Right - intResizeWidth - 1
                End If
            End If
            ' Runs on every move over the handle, resizing or not, so hovering also clears the
            ' border and shows the resize cursor.
            objHighlightLabel.BorderStyle = BorderStyle.None
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.SizeNWSE
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try
    End Sub


    Private Sub HighlightResize_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    Private Sub HighlightResize_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.SizeNWSE
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the new bounds in the Tag as Left, Top, Right and Bottom, passing each through
    ''' objSD.ZoomCorrectionReverse. Right and Bottom are taken as Left plus label width and Top
    ''' plus label height. It then redraws the source documents, ends the resize and restores the
    ''' selection border.
    ''' </summary>
    Public Sub HighlightResize_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If CommonCode.objRENVIVAN.ReferenceNeedsLock(CType(Me.Tag, RENVIVANReference)) = False Then

                Me.Tag.Left = CommonCode.objRENVIVAN.objSD.ZoomCorrectionReverse(Me.Left)
                Me.Tag.right = CommonCode.objRENVIVAN.objSD.ZoomCorrectionReverse(Me.Left + objHighlightLabel.Width)
                Me.Tag.top = CommonCode.objRENVIVAN.objSD.ZoomCorrectionReverse(Me.Top)
                Me.Tag.bottom = CommonCode.objRENVIVAN.objSD.ZoomCorrectionReverse(Me.Top + objHighlightLabel.Height)

            End If

            ' The resize is recorded as RENVIVANAdd, so a reference marked RENVIVANAdd_Update is saved as an
            ' add.
            If Me.Tag.Operation = RENVIVANReference.OperationEnum.RENVIVANAdd_Update Then
                Me.Tag.Operation = RENVIVANReference.OperationEnum.Inserted
            End If

            If (Not CommonCode.objRENVIVAN.objSD Is Nothing) Then
                CommonCode.objRENVIVAN.objSD.RedrawAllConcernedSourceDocumentsVW("") 'make sure that if other source documents are also loaded they also redraw
            End If
            blnDoResize = False
            ' When the shared AddTemplateField is set, this release also highlights the reference
            ' by id, resets the cursor and objSD.blnResize, and clears AddTemplateField, so this
            ' step runs once per pending field.
            If CommonCode.objRENVIVAN.AddTemplateField IsNot Nothing Then
                CommonCode.objRENVIVAN.HighlightReference(Me.Tag.id)
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                CommonCode.objRENVIVAN.objSD.blnResize = False
                CommonCode.objRENVIVAN.AddTemplateField = Nothing
            End If
            objHighlightLabel.BorderStyle = BorderStyle.FixedSingle
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try

    End Sub


    ''' <summary>
    ''' Shows the reference's VerifiedValue as the tooltip; nothing is shown when the Tag is empty.
    ''' </summary>
    Private Sub objLabelone_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not Me.Tag Is Nothing Then
                Dim objRef As RENVIVANReference = CType(Me.Tag, RENVIVANReference)
                Dim strValueToDisplay As String = "Field Value : " & objRef.VerifiedValue & "  "

                t.SetToolTip(Me.objHighlightLabel, strValueToDisplay)
            End If


        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, True, 0)
        End Try
    End Sub
    ''' <summary>
    ''' Set only by the sizing constructor. It is read by DrawHighlight and not by
    ''' SelectDeselectLabel.
    ''' </summary>
    Private blnPageReviewed As Boolean = False
End Class

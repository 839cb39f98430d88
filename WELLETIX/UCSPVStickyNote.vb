' Shows one yellow sticky note as a user control: a bold header label, a close image, a multiline
' text box and a resize grip, all placed on one PictureBox when the control loads. The note's data
' lives in the object held in Tag, which the handlers read and update (value, author, font size,
' bounds, operation) before asking the source document to redraw. Whether the parts react to input
' depends on objRENVIVAN.ReferenceNeedsLock for that Tag; when it is locked, the text box is
' read-only and no handlers are attached. Moving is done by drag and drop of the whole control,
' and resizing by pressing, moving and releasing the mouse on the grip.
Imports PVPLibrary
Imports EvriFen

Public Class UCSPVStickyNote

    Inherits UserControl

    ' A Sticky note without header and footer will still be accessible functionally though not displayed
    ' visually to the user (impacts blnDoResize etc)
    Dim blnDoResize As Boolean = False
    ''' <summary>
    ''' Height of the top band that holds the header label and the close image; the text box starts
    ''' just below it.
    ''' </summary>
    Dim intHeaderHeight As Integer = 13 ' No of Pixels
    ''' <summary>
    ''' Height of the bottom band that holds the resize grip; with the header band, 26 pixels are
    ''' taken from the text box height.
    ''' </summary>
    Dim intFooterHeight As Integer = 13 ' Currently using pic res module res incl ht and wd
    ''' <summary>
    ''' Note size in pixels, set by the constructor and used only when the note is first drawn;
    ''' resizing later changes the controls directly.
    ''' </summary>
    Dim intWidth As Integer = 100
    Dim intHeight As Integer = 100
    Dim strText As String = ""
    Dim strHeader As String = ""
    ''' <summary>
    ''' Text box font size from the constructor; the parameterless constructor leaves it at 0.
    ''' </summary>
    Dim intFontSize As Integer
    Dim objPicture As PictureBox
    Dim objLabel As Label
    Dim objTextBox As TextBox
    Dim objPictureClose As PictureBox
    Dim objPictureResize As PictureBox
    ''' <summary>
    ''' Font-size menu, built only in SPVerification mode; it stays Nothing otherwise, so the
    ''' mouse-down handlers test it before showing it.
    ''' </summary>
    Dim mnu As ContextMenuStrip
    Dim mnuFont As ToolStripMenuItem
    Dim mnuFontSize_8 As ToolStripMenuItem
    Dim mnuFontSize_9 As ToolStripMenuItem
    Dim mnuFontSize_10 As ToolStripMenuItem
    Dim mnuFontSize_11 As ToolStripMenuItem
    Dim mnuFontSize_12 As ToolStripMenuItem
    Dim mnuFontSize_13 As ToolStripMenuItem
    Dim mnuFontSize_14 As ToolStripMenuItem
    ''' <summary>
    ''' Warning balloon for long text, created on first need and reused after that.
    ''' </summary>
    Dim ttp As ToolTip

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Only stores the values; nothing is drawn until the Load event, so these fields can still be
    ''' changed between construction and loading.
    ''' </summary>
    Public Sub New(ByVal intWidth As Integer, ByVal intHeight As Integer, ByVal strText As String, ByVal strHeader As String, ByVal intFontSize As Integer)

        ' Runs the designer setup first, so the components exist before the fields are filled.
        Me.New()
        Me.intWidth = intWidth
        Me.intHeight = intHeight
        Me.strText = strText
        Me.strHeader = strHeader
        Me.intFontSize = intFontSize

    End Sub

    ''' <summary>
    ''' Builds the note at load time because DrawStickyNote reads Me.Tag, which the creator has to
    ''' assign before the control is shown.
    ''' </summary>
    Private Sub UCStickyNote_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            objPicture = New PictureBox
            DrawStickyNote(objPicture)
            AddEventsToPicture(objPicture)
            Controls.Add(objPicture)
        Catch ex As Exception

            WriteErrorInFile(ex, True, 0)

        End Try

    End Sub

    ''' <summary>
    ''' Lays out the four parts on obj and sizes the control to match. With the default 100 x 100,
    ''' the label is 80 wide, the text box runs from y=13 and is 74 high, and the grip sits at y=87,
    ''' flush with the right edge.
    ''' </summary>
    Private Sub DrawStickyNote(ByVal obj As PictureBox)

        obj.Width = intWidth
        obj.Height = intHeight
        obj.BackColor = Color.Yellow
        ' Marks the picture as a sticky note so code that inspects the picture's Tag can tell what
        ' kind of reference it is.
        obj.Tag = RENVIVANReference.ReferenceTypeEnum.StickyNote
        Me.Width = intWidth
        Me.Height = intHeight

        ' Header
        objLabel = New Label
        objLabel.Top = 0
        objLabel.Left = 0
        ' Leaves 20 pixels on the right so the label does not cover the close image.
        objLabel.Width = intWidth - 20
        objLabel.Height = intHeaderHeight
        objLabel.Text = strHeader
        ' Show the full header text in a tooltip
        ToolTip1.SetToolTip(objLabel, strHeader)
        ' Keeps the label's own font family and size and only makes it bold.
        objLabel.Font = New Font(objLabel.Font.FontFamily, objLabel.Font.Size, FontStyle.Bold)

        ' In case of not review mode, following events should be added
        If Not objRENVIVAN.ReferenceNeedsLock(Me.Tag) Then

            AddHandler objLabel.MouseDown, AddressOf StickyNoteLabel_MouseDown

        End If

        obj.Controls.Add(objLabel)

        ' Close
        objPictureClose = New PictureBox
        ' Loads the close image from an embedded resource; its size decides the image's position
        ' and height.
        objPictureClose.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.snclose.gif"))
        objPictureClose.Top = 0
        ' Aligns the image to the right edge: for a 100-wide note and a 13-wide image, Left is 87.
        objPictureClose.Left = intWidth - objPictureClose.Image.Width
        objPictureClose.Height = objPictureClose.Image.Height
        ' The resize handler uses this tag to find the close image among the picture's children.
        objPictureClose.Tag = "Close"

        ' In case of not review mode, following events should be added
        If Not objRENVIVAN.ReferenceNeedsLock(Me.Tag) Then

            AddHandler objPictureClose.Click, AddressOf StickyNoteClose_Click

        End If

        obj.Controls.Add(objPictureClose)

        ' TextBox
        objTextBox = New TextBox
        objTextBox.Top = intHeaderHeight
        objTextBox.Left = 0
        objTextBox.Width = intWidth
        objTextBox.Height = intHeight - (intHeaderHeight + intFooterHeight)
        objTextBox.Multiline = True
        objTextBox.ScrollBars = ScrollBars.Vertical
        objTextBox.Text = strText
        ' Builds the font from the stored size, so intFontSize must be a valid positive size here.
        objTextBox.TextAlign = HorizontalAlignment.Right
        objTextBox.Font = New Font(objTextBox.Font.Name, intFontSize, FontStyle.Regular)

        ' A locked reference shows its text read-only and gets neither the Leave nor the
        ' TextChanged handler below.
        If objRENVIVAN.ReferenceNeedsLock(Me.Tag) Then

            objTextBox.ReadOnly = True

        End If

        If Not objRENVIVAN.ReferenceNeedsLock(Me.Tag) Then

            AddHandler objTextBox.Leave, AddressOf StickyNoteTextBox_Leave
            AddHandler objTextBox.TextChanged, AddressOf StickyNoteTextBox_TextChanged

        End If

        obj.Controls.Add(objTextBox)

        ' ResizePic
        objPictureResize = New PictureBox
        objPictureResize.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.resize.gif"))
        ' Puts the grip in the footer band at the bottom-right corner, the same spot the resize
        ' handler moves it to.
        objPictureResize.Top = intHeight - intFooterHeight
        objPictureResize.Left = intWidth - objPictureResize.Image.Width
        ' Also found by this tag when the note is resized.
        objPictureResize.Tag = "Resize"

        If Not objRENVIVAN.ReferenceNeedsLock(Me.Tag) Then

            AddHandler objPictureResize.MouseDown, AddressOf StickyNoteResize_MouseDown
            AddHandler objPictureResize.MouseMove, AddressOf StickyNoteResize_MouseMove
            AddHandler objPictureResize.MouseUp, AddressOf StickyNoteResize_MouseUp
            AddHandler objPictureResize.MouseHover, AddressOf StickyNoteResize_MouseHover
            AddHandler objPictureResize.MouseEnter, AddressOf StickyNoteResize_MouseEnter

        End If

        obj.Controls.Add(objPictureResize)

        ' The controlbox menustrip for selecting the stickynote fontsize. This is created only for supervisor workstation 
        ' as the fontsize of stickynotes annotated are fixed during supervisor workstation.
        If objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then

            AddContextMenuForfontSizeToNoteHeader()

        End If

    End Sub

    ''' <summary>
    ''' This is used to create context items for selection the fontsize.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub AddContextMenuForfontSizeToNoteHeader()
        ' Creates one "Font size" entry with sizes 8 to 14 below it. Each size item stores its
        ' number in Name, which is how the shared click handler learns the chosen size. Errors
        ' while building the menu are ignored.
        Try
            mnu = New ContextMenuStrip()
            mnu.ShowImageMargin = False

            ' Menu item for the font size
            mnuFont = New ToolStripMenuItem("Font size")
            mnuFontSize_8 = New ToolStripMenuItem("8")
            mnuFontSize_8.Name = "8"
            AddHandler mnuFontSize_8.Click, AddressOf SNoteFontSizeClicked
            mnuFontSize_9 = New ToolStripMenuItem("9")
            mnuFontSize_9.Name = "9"
            AddHandler mnuFontSize_9.Click, AddressOf SNoteFontSizeClicked
            mnuFontSize_10 = New ToolStripMenuItem("10")
            mnuFontSize_10.Name = "10"
            AddHandler mnuFontSize_10.Click, AddressOf SNoteFontSizeClicked
            mnuFontSize_11 = New ToolStripMenuItem("11")
            mnuFontSize_11.Name = "11"
            AddHandler mnuFontSize_11.Click, AddressOf SNoteFontSizeClicked
            mnuFontSize_12 = New ToolStripMenuItem("12")
            mnuFontSize_12.Name = "12"
            AddHandler mnuFontSize_12.Click, AddressOf SNoteFontSizeClicked
            mnuFontSize_13 = New ToolStripMenuItem("13")
            mnuFontSize_13.Name = "13"
            AddHandler mnuFontSize_13.Click, AddressOf SNoteFontSizeClicked
            mnuFontSize_14 = New ToolStripMenuItem("14")
            mnuFontSize_14.Name = "14"
            AddHandler mnuFontSize_14.Click, AddressOf SNoteFontSizeClicked

            mnuFont.Name = mnuFont.Text

            ' Adding to the context menu
            mnu.Items.Add(mnuFont)

            ' Add child items to their parent items
            mnuFont.DropDownItems.AddRange(New ToolStripMenuItem() {mnuFontSize_8, mnuFontSize_9, mnuFontSize_10, mnuFontSize_11, mnuFontSize_12, mnuFontSize_13, mnuFontSize_14})

            ' Checks the entry that matches the size already stored in Tag, so the menu is correct
            ' from the start.
            ShowSelectedFontSizeOnContextMenu()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' This menu item is used to set the fontsize of the stickynote taken from user selection.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub SNoteFontSizeClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Parses the digits kept in the item's Name, for example "12" becomes 12.
        Dim intVal As Integer = CInt(DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Name)

        SetFontSize(intVal)

        ' Moves the check mark to the item just chosen.
        ShowSelectedFontSizeOnContextMenu()
    End Sub

    ''' <summary>
    ''' Stores the size in Tag, rebuilds the text box font with that size, and flags the reference
    ''' as changed. Any exception is swallowed, so a failure partway can leave Tag updated while the
    ''' font is not.
    ''' </summary>
    Public Sub SetFontSize(ByVal intVal As Integer)
        Try

            Me.Tag.SNFontSize = intVal
            ' The new Font keeps only the family, so the style falls back to regular.
            objTextBox.Font = New Font(objTextBox.Font.FontFamily, CType(Me.Tag.SNFontSize, Single))
            objTextBox.Refresh()

            ' Only an Unaffected reference becomes Modified; any other operation state is left as
            ' it is.
            If Me.Tag.Operation = RENVIVANReference.OperationEnum.Unaffected Then

                Me.Tag.Operation = RENVIVANReference.OperationEnum.Modified

            End If

            ' The grandparent, when it is a UCSPVSourceDoc, redraws the documents that depend on
            ' this note.
            If Not Me.Parent.Parent Is Nothing AndAlso TypeOf (Me.Parent.Parent) Is UCSPVSourceDoc Then
                DirectCast(Me.Parent.Parent, UCSPVSourceDoc).RedrawAllConcernedSourceDocumentsVW("")
            End If

        Catch ex As Exception
            ' Do nothing

        End Try
    End Sub

    ''' <summary>
    ''' This is to show the selected fontsize in the context menu.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub ShowSelectedFontSizeOnContextMenu()
        ' Clears all seven check marks, then checks the one that matches Tag.SNFontSize; a size
        ' outside 8 to 14 leaves none checked.
        Try
            Dim intFontSize As Integer = Me.Tag.SNFontSize
            mnuFontSize_8.Checked = False
            mnuFontSize_9.Checked = False
            mnuFontSize_10.Checked = False
            mnuFontSize_11.Checked = False
            mnuFontSize_12.Checked = False
            mnuFontSize_13.Checked = False
            mnuFontSize_14.Checked = False

            Select Case intFontSize

                Case 8
                    mnuFontSize_8.Checked = True

                Case 9
                    mnuFontSize_9.Checked = True

                Case 10
                    mnuFontSize_10.Checked = True

                Case 11
                    mnuFontSize_11.Checked = True

                Case 12
                    mnuFontSize_12.Checked = True

                Case 13
                    mnuFontSize_13.Checked = True

                Case 14
                    mnuFontSize_14.Checked = True

            End Select
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The background picture gets drag and menu handling only when the reference is not locked.
    ''' </summary>
    Private Sub AddEventsToPicture(ByVal obj As PictureBox)

        ' In case of not review mode, following events should be added
        If Not objRENVIVAN.ReferenceNeedsLock(Me.Tag) Then

            AddHandler obj.Click, AddressOf Picture_Click
            AddHandler obj.MouseDown, AddressOf Picture_MouseDown

        End If

    End Sub

    Private Sub Picture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

        Catch ex As Exception

            WriteErrorInFile(ex, True, 0)

        End Try

    End Sub

    ''' <summary>
    ''' Closing removes the reference through objSD instead of just hiding the control.
    ''' </summary>
    Private Sub StickyNoteClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            ' As per V3.1 changes, the CANCEL is changed to delete as it shd issue the delete order back to PVE/VDE
            objRENVIVAN.objSD.RemoveReference(Me.Tag)

        Catch ex As Exception

            WriteErrorInFile(ex, True, 0)

        End Try

    End Sub

    ''' <summary>
    ''' Acts only when the text really changed. It stamps Tag with the current user and server time,
    ''' shows that stamp converted to local time in the header, and copies the text into both Value
    ''' and VerifiedValue.
    ''' </summary>
    Private Sub StickyNoteTextBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            If Me.Tag.Value <> objTextBox.Text Then

                ' Modify the text
                Dim strAddedBy As String = objRENVIVAN.objSD.GetSNoteUserName() & " (" & objRENVIVAN.GetServerTime() & ")"

                Me.Tag.SNoteAddedBy = strAddedBy
                objLabel.Text = objRENVIVAN.objSD.GetLocalTime(strAddedBy)
                Me.Tag.Value = objTextBox.Text

                ' Change the verification status to modified
                Me.Tag.VerifiedValue = Me.Tag.Value

                ' Same rule as in SetFontSize: only Unaffected becomes Modified.
                If Me.Tag.Operation = RENVIVANReference.OperationEnum.Unaffected Then

                    Me.Tag.Operation = RENVIVANReference.OperationEnum.Modified

                End If

                ' Reconstruct other added reference concerning this reference
                If Not Me.Parent Is Nothing AndAlso (Not Me.Parent.Parent Is Nothing AndAlso TypeOf (Me.Parent.Parent) Is UCSPVSourceDoc) Then
                    DirectCast(Me.Parent.Parent, UCSPVSourceDoc).RedrawAllConcernedSourceDocumentsVW("")
                End If


            End If

        Catch ex As Exception

            WriteErrorInFile(ex, True, 0)

        End Try

    End Sub

    ''' <summary>
    ''' Runs on every change. Past 999 characters (1000 or more) it shows a warning balloon for 3000
    ''' ms and asks the source document to redraw. It does not change the text itself.
    ''' </summary>
    Private Sub StickyNoteTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If DirectCast(sender, TextBox).TextLength > 999 Then

            If ttp Is Nothing Then

                ttp = New ToolTip()
                ttp.IsBalloon = True
                ttp.ShowAlways = False
                ttp.ToolTipIcon = ToolTipIcon.Warning
            End If

            ' The point is relative to this control: x is 20 pixels left of the close image, and y
            ' is minus the control's height (objPicture sits at 0), for example -100 for a
            ' 100-high note, which places the balloon above the note.
            Dim shcPoint As New Point(Me.objPictureClose.Left - 20, objPicture.Top - Me.Height)

            ttp.Show("Text exceeding allowable characters and will be truncated.", Me, shcPoint, 3000)

            If Not Me.Parent Is Nothing AndAlso (Not Me.Parent.Parent Is Nothing AndAlso TypeOf (Me.Parent.Parent) Is UCSPVSourceDoc) Then
                DirectCast(Me.Parent.Parent, UCSPVSourceDoc).RedrawAllConcernedSourceDocumentsVW("")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Works only while blnDoResize is set by a press on the grip. The new size is the mouse
    ''' position in the note container's coordinates minus the note's left and top. For example, a
    ''' mouse at x=300 with the note at left 100 gives a width of 200.
    ''' </summary>
    Private Sub StickyNoteResize_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Try

            If blnDoResize Then

                Dim objPicCurr As PictureBox = DirectCast(sender, PictureBox)
                Dim objPicParent As PictureBox = DirectCast(objPicCurr.Parent, PictureBox)
                Dim intWidth As Integer
                Dim intHeight As Integer

                ' Ignores positions that would make either side 20 pixels or less, so the note
                ' cannot collapse.
                If objPicParent.Parent.PointToClient(MousePosition).X - objPicParent.Left > 20 And objPicParent.Parent.PointToClient(MousePosition).Y - objPicParent.Top > 20 Then

                    intWidth = objPicParent.Parent.PointToClient(MousePosition).X - objPicParent.Left
                    intHeight = objPicParent.Parent.PointToClient(MousePosition).Y - objPicParent.Top

                    ' A size larger than objSD's PictureBox1 is cut to that size minus 2.
                    If intWidth > objRENVIVAN.objSD.PictureBox1.Width Then
                        intWidth = objRENVIVAN.objSD.PictureBox1.Width - 2
                    End If

                    If intHeight > objRENVIVAN.objSD.PictureBox1.Height Then
                        intHeight = objRENVIVAN.objSD.PictureBox1.Height - 2
                    End If

                    objPicParent.Width = intWidth
                    objPicParent.Height = intHeight
                    Me.Width = intWidth
                    Me.Height = intHeight

                    ' Adjust the child controls to the new size
                    For Each obj In objPicParent.Controls

                        If TypeOf obj Is Label Then

                            Dim objTemp As Label = DirectCast(obj, Label)
                            objTemp.Width = intWidth - 20
                            objTemp = Nothing

                        ElseIf TypeOf obj Is TextBox Then

                            Dim objTemp As TextBox = DirectCast(obj, TextBox)
                            objTemp.Width = intWidth
                            objTemp.Height = intHeight - (intHeaderHeight + intFooterHeight)
                            objTemp = Nothing

                        ElseIf TypeOf obj Is PictureBox Then

                            Dim objTemp As PictureBox = DirectCast(obj, PictureBox)

                            ' Uses the "Close" and "Resize" tags to tell the two images apart.
                            If objTemp.Tag = "Close" Then

                                objTemp.Left = intWidth - objTemp.Image.Width

                            ElseIf objTemp.Tag = "Resize" Then
                                objTemp.Top = intHeight - intFooterHeight
                                objTemp.Left = intWidth - objTemp.Image.Width

                            End If

                            objTemp = Nothing

                        End If

                    Next

                End If

                ' Keeps the diagonal resize cursor while the grip is dragged.
                System.Windows.Forms.Cursor.Current = Cursors.SizeNWSE

            End If

        Catch ex As Exception

            WriteErrorInFile(ex, True, 0)

        End Try

    End Sub

    ''' <summary>
    ''' Runs on any release over the grip. It converts the control's current bounds back through
    ''' ZoomCorrectionReverse into Tag, so the stored coordinates do not depend on the zoom level.
    ''' It then redraws and ends the resize mode.
    ''' </summary>
    Private Sub StickyNoteResize_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Try

            Me.Tag.Left = objRENVIVAN.objSD.ZoomCorrectionReverse(Me.Left)
            Me.Tag.Right = objRENVIVAN.objSD.ZoomCorrectionReverse(Me.Right)
            Me.Tag.Top = objRENVIVAN.objSD.ZoomCorrectionReverse(Me.Top)
            Me.Tag.Bottom = objRENVIVAN.objSD.ZoomCorrectionReverse(Me.Bottom)

            If Me.Tag.Operation = RENVIVANReference.OperationEnum.Unaffected Then

                Me.Tag.Operation = RENVIVANReference.OperationEnum.Modified

            End If

            ' Note, während verification if there was a error during scanning SD
            If Not objRENVIVAN.objSD Is Nothing Then

                ' This redraw goes through objSD directly, unlike the other handlers, which go
                ' through the grandparent.
                objRENVIVAN.objSD.RedrawAllConcernedSourceDocumentsVW("")

            End If

            ' Make the flag false so that it doesnt resize 
            blnDoResize = False

        Catch ex As Exception

            WriteErrorInFile(ex, True, 0)

        End Try

    End Sub

    Private Sub StickyNoteResize_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            ' Give the change of mouse pointer to resize
            System.Windows.Forms.Cursor.Current = Cursors.SizeNWSE

        Catch ex As Exception

            WriteErrorInFile(ex, True, 0)

        End Try

    End Sub

    Private Sub StickyNoteResize_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            System.Windows.Forms.Cursor.Current = Cursors.SizeNWSE

        Catch ex As Exception

            WriteErrorInFile(ex, True, 0)

        End Try

    End Sub

    Private Sub StickyNoteTextBox_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

        Catch ex As Exception

            WriteErrorInFile(ex, True, 0)

        End Try
    End Sub

    ''' <summary>
    ''' When the drag ends, whether by drop or cancel, the note becomes the selected reference and
    ''' the text box takes focus.
    ''' </summary>
    Private Sub UCSPVStickyNote_QueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles MyBase.QueryContinueDrag

        Try

            ' Or is not short-circuiting here, but both sides are simple comparisons, so both are
            ' evaluated with no side effects.
            If e.Action = Windows.Forms.DragAction.Drop Or e.Action = Windows.Forms.DragAction.Cancel Then

                objRENVIVAN.objSD.SelectReference(Me)
                objTextBox.Focus()

            End If

        Catch ex As Exception

            WriteErrorInFile(ex, True, 0)

        End Try


    End Sub

    ''' <summary>
    ''' A left press starts a drag that moves the whole control. A right press opens the font menu
    ''' at the click point, converted to screen coordinates, but only when the menu was built.
    ''' </summary>
    Private Sub StickyNoteLabel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Me.DoDragDrop(Me, DragDropEffects.Move)
            ElseIf e.Button = System.Windows.Forms.MouseButtons.Right AndAlso mnu IsNot Nothing Then
                mnu.Show(DirectCast(sender, Label).PointToScreen(e.Location))
            End If

        Catch ex As Exception

            WriteErrorInFile(ex, True, 0)

        End Try

    End Sub

    Private Sub Picture_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' The control passes itself as the drag data, so the drop target receives the
                ' UCSPVStickyNote itself.
                Me.DoDragDrop(Me, DragDropEffects.Move)
            ElseIf mnu IsNot Nothing Then
                ' Any button other than the left one opens the font menu, when it has been built.
                mnu.Show(DirectCast(sender, PictureBox).PointToScreen(e.Location))
            End If

        Catch ex As Exception

            WriteErrorInFile(ex, True, 0)

        End Try
    End Sub

    ''' <summary>
    ''' Starts resize mode; from here the grip's MouseMove events resize the note until MouseUp
    ''' clears the flag.
    ''' </summary>
    Private Sub StickyNoteResize_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Try
            blnDoResize = True

            System.Windows.Forms.Cursor.Current = Cursors.SizeNWSE

        Catch ex As Exception

            WriteErrorInFile(ex, True, 0)

        End Try

    End Sub

    Private Sub StickyNoteTextBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Try

            Me.DoDragDrop(Me, DragDropEffects.Move)

        Catch ex As Exception

            WriteErrorInFile(ex, True, 0)

        End Try

    End Sub

    ''' <summary>
    ''' A single border around the background picture is the only sign that the note is selected.
    ''' </summary>
    Public Sub SelectReference()
        objPicture.BorderStyle = BorderStyle.FixedSingle
    End Sub

    Public Sub DeSelectReference()
        objPicture.BorderStyle = BorderStyle.None
    End Sub

    ''' <summary>
    ''' Scales the current font size, not a stored base size, so repeated calls build on each other:
    ''' 10 at zoom 150 gives 15, and a second call gives 22.5.
    ''' </summary>
    Public Sub UpdateFontSize(ByVal intCurrZoom As Integer)

        objTextBox.Font = New Font(objTextBox.Font.FontFamily, ZoomCorrection(objTextBox.Font.Size, intCurrZoom))

    End Sub

    ''' <summary>
    ''' Treats the zoom as a percentage, for example 150 * 10 / 100 = 15.
    ''' </summary>
    Public Function ZoomCorrection(ByVal sngValueToCorrect As Single, ByVal intCurrZoom As Integer) As Single

        Return CType((intCurrZoom * sngValueToCorrect) / 100, Single)

    End Function

End Class

Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports StandInServer
Imports WELLETIX
Imports Xunit

''' <summary>
''' The verification screen's jobs, each from the program's start (OpenVerification) against the SOAP stand-in
''' server started in this process, through the handlers the window's controls call.
''' </summary>
<Collection("CommonCode")>
Public Class ScreenJobsTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own server, temp folder and open window. The constructor opens the window
    ''' on engagement 1001, and Dispose closes everything and deletes the folder.
    ''' </summary>
    Private ReadOnly server As SoapServer
    Private ReadOnly url As String
    Private ReadOnly folder As String
    ''' <summary>The launch string, with a temp area (screen settings, caches) of this fixture's own.</summary>
    Private ReadOnly strLaunch As String
    ''' <summary>
    ''' Not ReadOnly, because the layout test closes the window and opens a new one.
    ''' </summary>
    Private frm As RENVIVANContainer

    ''' <summary>The text of each message box the program showed; a timer answers them with their first button.</summary>
    Private ReadOnly lstMessages As New List(Of String)
    ''' <summary>
    ''' A Windows Forms timer ticks from whatever message loop is running, including that of a modal
    ''' message box or dialog. Its handler, and those the tests add with AddHandler, can therefore
    ''' answer dialogs while the code under test waits on them.
    ''' </summary>
    Private WithEvents tmrDialogs As New Timer With {.Interval = 50, .Enabled = True}

    Private Sub tmrDialogs_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrDialogs.Tick
        ' OpenForms is copied to an array first, because pressing a box's button closes it and
        ' changes the collection. Only visible MessageBoxForm instances are handled, and their
        ' text is read from the private msgbox_text field.
        For Each dlg As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If dlg.GetType().Name = "MessageBoxForm" AndAlso dlg.Visible Then
                lstMessages.Add(CStr(dlg.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dlg)))
                dlg.Controls.OfType(Of Button)().First().PerformClick()
            End If
        Next
    End Sub

    ''' <summary>The input form's control of a field.</summary>
    Private Shared Function Field(ByVal ctl As Control, ByVal strCode As String) As Control
        ' A depth-first search that matches FaxDWPCode on text and check box fields only.
        ' Drop-downs are not found here, which is why INT_ACCT is looked up through AllControls.
        For Each child As Control In ctl.Controls
            If TypeOf child Is UCSPVTextBox AndAlso CType(child, UCSPVTextBox).objTemplateField.FaxDWPCode = strCode Then Return child
            If TypeOf child Is UCSPVCheckBox AndAlso CType(child, UCSPVCheckBox).objTemplateField.FaxDWPCode = strCode Then Return child
            Dim found As Control = Field(child, strCode)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>Types strText into a field and leaves it (the box's Validating handlers run); returns what stays.</summary>
    Private Function Enter(ByVal strCode As String, ByVal strText As String) As String
        ' Only text fields work here, because of the cast to UCSPVTextBox. OnValidating is invoked
        ' by reflection as leaving the box would. DoEvents lets the timer answer a message box
        ' raised by the check, and a refused value comes back as "".
        Dim txt As TextBox = CType(Field(frm.objIF, strCode), UCSPVTextBox).ObjTextBox
        txt.Text = strText
        GetType(Control).GetMethod("OnValidating", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(txt, {New CancelEventArgs})
        Application.DoEvents()
        Return txt.Text
    End Function

    Public Sub New()
        ' The same free-port probe as in LoadTests; the port also names this fixture's folder.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = DirectCast(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        folder = Path.Combine(Path.GetTempPath(), "welletix-screen-" & port)
        Directory.CreateDirectory(folder)
        ' This fixture uses the seed.xml from the output folder as it is; the server writes its
        ' data under folder.
        server = New SoapServer(New ServiceHandlers(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.xml"), folder))
        server.Start(port)
        url = "http://localhost:" & port & "/"
        ' The part before "#" is the query-style launch as in LoadTests plus FromSC=1. After "#|",
        ' the server URL, the temp "area" folder and S1 follow, separated by "|".
        strLaunch = "?EngId=1001&UserId=7&UserName=demo&UserDomain=DEMO&WSP=" & url & "&SPEGUID=s-1&Operation=E&FromSC=1#|" & url & "|" & Path.Combine(folder, "area") & "|S1"
        frm = CommonCode.OpenVerification(strLaunch)
        frm.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The timer stops first so no handler touches forms being closed. The server is stopped
        ' before its folder is deleted.
        tmrDialogs.Stop()
        frm.blnSaved = True
        frm.Close()
        server.Stop()
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub PagesZoomRotationAndTheSavedScreenLayout()
        ' PictureBox1 in the source-document view holds the page image, and its child controls are
        ' the marks drawn on the page.
        Dim objPB As PictureBox = frm.objSD.Controls.Find("PictureBox1", True)(0)
        ' The engagement has pages 1 to 3. From page 1, Next goes to 2, Last to 3, Previous back
        ' to 2 and First to 1.
        frm.NextPage()
        Assert.Equal(2, frm.SelectedPageIndex)
        frm.LastPage()
        Assert.Equal(3, frm.SelectedPageIndex)
        frm.PreviousPage()
        Assert.Equal(2, frm.SelectedPageIndex)
        frm.FirstPage()
        Assert.Equal(1, frm.SelectedPageIndex)
        frm.GoToPage(3)
        ' Page 3 shows template 13, while page 1 shows 11.
        Assert.Equal(13, frm.SelectedOCRTemplate.ID)
        frm.GoToPage(1)
        Dim intWidth As Integer = objPB.Image.Width
        Dim intHeight As Integer = objPB.Image.Height
        Dim overlays As Control() = objPB.Controls.Cast(Of Control)().ToArray()
        ' At 120, the width is scaled by 1.2 (for example, 1000 becomes 1200). Going back to 100
        ' gives exactly the original width.
        frm.ResetZoom(120)
        ' The zoom draws the page's marks anew; each old one is disposed.
        Assert.All(overlays, Sub(c) Assert.True(c.IsDisposed))
        Assert.Equal(CInt(intWidth * 1.2), objPB.Image.Width)
        frm.ResetZoom(100)
        Assert.Equal(intWidth, objPB.Image.Width)
        Dim objPage As PVPLibrary.RENVIVANPage = frm.objEngagement.arrRENVIVANPage(1)
        ' Rotate adds its angle to the page's Rotation, wrapping at 360. 90 swaps width and
        ' height; 90+180 gives 270; 270+270=540 wraps to 180, where the width is the original
        ' again.
        frm.Rotate(90)
        Assert.Equal(intHeight, objPB.Image.Width)
        frm.Rotate(180)
        Assert.Equal(270, objPage.Rotation)
        frm.Rotate(270)
        Assert.Equal(180, objPage.Rotation)
        Assert.Equal(intWidth, objPB.Image.Width)
        ' Dual monitor layout: saved to the screen settings file and read back at the next start.
        frm.DualMonitorLoad(False)
        Assert.True(frm.blnDualMonitorMode)
        Assert.Equal(3, frm.Controls.Find("Splitter1", True)(0).Width) ' the page image shows beside the input form
        ' Closing writes the layout to WELLETIX_ScreenSettingsdemo.xml in the area folder; "demo"
        ' is the UserName from the launch string. Reopening with the same launch string reads
        ' LastMode back, and the input panel docks left.
        frm.blnSaved = True
        frm.Close()
        Assert.Contains("<LastMode>DualMode</LastMode>", File.ReadAllText(Path.Combine(folder, "area", "WELLETIX_ScreenSettingsdemo.xml")))
        frm = CommonCode.OpenVerification(strLaunch)
        frm.Show()
        Assert.True(frm.blnDualMonitorMode)
        Assert.Equal(DockStyle.Left, frm.Controls.Find("pnlInputForm", True)(0).Dock)
        Assert.Equal(3, frm.Controls.Find("Splitter1", True)(0).Width)
    End Sub

    <Fact>
    Public Sub FieldEntryTakesGoodValuesAndRefusesBadOnesWithTheCodesMessage()
        ' The box shows the grouped value, while reference 3 of page 1 stores it without grouping.
        Assert.Equal("1,250.75", Enter("INT_AMT", "1250.75"))
        Assert.Equal("1250.75", frm.objEngagement.arrRENVIVANPage(1).arrRENVIVANReference(3).VerifiedValue)
        ' Each refused entry empties the box and raises one message box. The seven refusals below
        ' (amount, EIN, percentage, date, SSN, integer, MM/YYYY) give the seven messages checked,
        ' in the same order.
        Assert.Equal("", Enter("INT_AMT", "12abc"))
        ' Nine digits are stored with the mask's hyphen inserted: ##-####### for EIN and
        ' ###-##-#### for SSN.
        Assert.Equal("12-3456789", Enter("INT_EIN", "123456789"))
        Assert.Equal("", Enter("INT_EIN", "12-34"))
        frm.GoToPage(2)
        ' DIV_ORD on page 2 already shows its seeded value; it is only read, not entered.
        Assert.Equal("830.10", CType(Field(frm.objIF, "DIV_ORD"), UCSPVTextBox).ObjTextBox.Text)
        Assert.Equal("", Enter("DIV_FTP", "x5"))
        frm.GoToPage(3)
        Assert.Equal("01/31/2012", Enter("W2_DATE", "1/31/2012"))
        Assert.Equal("", Enter("W2_DATE", "13/45/2020"))
        Assert.Equal("123-45-6789", Enter("W2_SSN", "123456789"))
        Assert.Equal("", Enter("W2_SSN", "12345"))
        Assert.Equal("", Enter("W2_BOX12_QTY", "4.5"))
        Assert.Equal("", Enter("W2_START", "13/2011"))
        Assert.Equal({"Invalid Amount", "Value must be EIN: ##-#######", "Invalid Percentage", "Invalid Date: MM/DD/YYYY", "Value must be SSN: ###-##-####", "Invalid Integer Field", "Invalid Date: MM/YYYY"}, lstMessages)
        ' Ticking the check box writes "X" into the verified value of its reference on page 3.
        ' Empty slots of the reference array are skipped.
        Dim chk As UCSPVCheckBox = Field(frm.objIF, "W2_RETPLAN")
        chk.ObjCheckBox.Checked = True
        Assert.Equal("X", frm.objEngagement.arrRENVIVANPage(3).arrRENVIVANReference.Single(Function(r) r IsNot Nothing AndAlso r.FaxDWPCode = "W2_RETPLAN").VerifiedValue)
    End Sub

    ''' <summary>
    ''' Calls Control's protected On... method by reflection, raising the event as user input would
    ''' but without a real window message.
    ''' </summary>
    Private Shared Sub Raise(ByVal ctl As Control, ByVal strMethod As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {e})
    End Sub

    <Fact>
    Public Sub ReferencesAreAddedOnTheImageRemovedAndListedInTheGrid()
        ' Add: the field's add-reference button, then a click on the page image.
        frm.GoToPage(3)
        ' Placing a reference on page 3 appends a new reference at the end of the page's array. It
        ' gets an ID above 9008, a position on the image, and becomes the field's Tag.
        Dim ssn As UCSPVTextBox = Field(frm.objIF, "W2_SSN")
        PlaceReference(ssn, 150, 600)
        Dim objNew As PVPLibrary.RENVIVANReference = frm.objEngagement.arrRENVIVANPage(3).arrRENVIVANReference.Last()
        Assert.Equal("W2_SSN", objNew.FaxDWPCode)
        Assert.True(objNew.ID > 9008 AndAlso objNew.Left > 0)
        Assert.Same(objNew, ssn.Tag)
        ' Remove it again.
        frm.RemoveReference(objNew)
        ' RemoveReference marks the reference as Deleted rather than dropping the object.
        Assert.Equal(PVPLibrary.RENVIVANReference.OperationEnum.Deleted, objNew.Operation)
        frm.GoToPage(1)
        ' The references grid, from its toolbar button: field names from the server, then a filter.
        Dim lstNames As New List(Of String)
        Dim intFiltered As Integer = -1
        ' This handler is added to the shared timer. It waits for a visible frmRefGrid, collects
        ' each row's FaxFieldName and selects INT_EIN in the filter combo. It then reads the
        ' filtered count and closes the grid. The intFiltered >= 0 guard makes it act only once.
        AddHandler tmrDialogs.Tick, Sub()
                                        Dim grid As frmRefGrid = Application.OpenForms.OfType(Of frmRefGrid)().FirstOrDefault()
                                        If grid Is Nothing OrElse Not grid.Visible OrElse intFiltered >= 0 Then Exit Sub
                                        Dim dgv As DataGridView = grid.Controls.Find("dgvReferences", True)(0)
                                        For Each row As DataGridViewRow In dgv.Rows
                                            lstNames.Add(CStr(row.Cells("FaxFieldName").Value))
                                        Next
                                        CType(grid.Controls.Find("cmbFaxDWPCode", True)(0), ComboBox).SelectedItem = "INT_EIN"
                                        intFiltered = CInt(grid.Controls.Find("lblFilteredRefCnt", True)(0).Text)
                                        grid.Close()
                                    End Sub
        Dim lbl As Label = frm.objTB.Controls.OfType(Of Label)().Single(Function(l) CStr(l.Tag) = "References")
        ' The toolbar label tagged "References" is clicked by reflection. The call returns only
        ' after the grid has closed, which the assertions below depend on.
        GetType(UCSPVToolbar).GetMethod("Label_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.objTB, {lbl, EventArgs.Empty})
        ' Page 1 lists three field names, and filtering on INT_EIN leaves one reference.
        Assert.Equal({"Payer name", "Payer EIN", "Interest income"}, lstNames)
        Assert.Equal(1, intFiltered)
    End Sub

    <Fact>
    Public Sub ADropDownGetsNoReferenceFromShiftTabAndOneAddedLeavesEachOfItsHandlersOnce()
        ' AllControls is used here because Field does not find drop-downs.
        Dim acct As UCSPVDropDown = AllControls(frm.objIF).OfType(Of UCSPVDropDown)().Single(Function(d) d.objTemplateField.FaxDWPCode = "INT_ACCT")
        Dim combo As ComboBox = acct.Controls.OfType(Of ComboBox)().Single()
        ' Shift, then Shift+Tab, on the combo box must not create a reference, so the Tag stays
        ' Nothing.
        Raise(combo, "OnKeyDown", New KeyEventArgs(Keys.ShiftKey Or Keys.Shift))
        Raise(combo, "OnKeyDown", New KeyEventArgs(Keys.Tab Or Keys.Shift))
        Assert.Null(acct.Tag)
        PlaceReference(acct, 150, 600)
        Assert.Equal("INT_ACCT", CType(acct.Tag, PVPLibrary.RENVIVANReference).FaxDWPCode)
        ' Mono's keys of the combo box's events; the combo box adds a handler of its own to some.
        Dim events = CType(GetType(Component).GetProperty("Events", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(combo), EventHandlerList)
        For Each key In {GetType(ComboBox).GetField("SelectedIndexChangedEvent", BindingFlags.NonPublic Or BindingFlags.Static), GetType(Control).GetField("GotFocusEvent", BindingFlags.NonPublic Or BindingFlags.Static), GetType(Control).GetField("KeyDownEvent", BindingFlags.NonPublic Or BindingFlags.Static)}
            Assert.Single(events(key.GetValue(Nothing)).GetInvocationList(), Function(d) d.Target Is acct)
        Next
    End Sub

    <Fact>
    Public Sub FieldsOfACollapsePanelAreDisabledOneByOneAsAnIncorrectSsnDisablesThePage()
        frm.GoToPage(3)
        ' ToggleTemplateFieldsVisibility(False) leaves the panel enabled but disables its fields
        ' one by one, while W2_SSN stays enabled. True enables the fields again.
        Dim panel As UCSPVCollapsePanelNew = AllControls(frm.objIF).OfType(Of UCSPVCollapsePanelNew)().First()
        Dim amount As UCSPVTextBox = AllControls(panel).OfType(Of UCSPVTextBox)().First()
        frm.objIF.ToggleTemplateFieldsVisibility(False)
        Assert.True(panel.Enabled)
        Assert.False(amount.Enabled)
        Assert.True(Field(frm.objIF, "W2_SSN").Enabled)
        frm.objIF.ToggleTemplateFieldsVisibility(True)
        Assert.True(amount.Enabled)
    End Sub

    Private Shared Function AllControls(ByVal ctl As Control) As IEnumerable(Of Control)
        ' A lazy pre-order walk in which each control is followed by all its descendants; it is
        ' enumerated afresh each time.
        Return ctl.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>The sticky notes of page 1 as the server holds them.</summary>
    Private Function ServerNotes() As PVPLibrary.RENVIVANReference()
        ' A new engagement is loaded from the server under another GUID, so it shows only what
        ' SaveData sent, not the window's copy in memory.
        Dim eng As PVPLibrary.Engagement = New EvriFen.SPVerification With {.SetUrl = url}.PopulateEngagement("s-3", 7, 1001)
        Return eng.arrRENVIVANPage(1).arrRENVIVANReference.Where(Function(r) r IsNot Nothing AndAlso r.RefType = PVPLibrary.RENVIVANReference.ReferenceTypeEnum.StickyNote).ToArray()
    End Function

    <Fact>
    Public Sub StickyNoteIsPlacedEditedDeletedAndSavedWithTheEngagement()
        Dim lbl As Label = frm.objTB.Controls.OfType(Of Label)().Single(Function(l) CStr(l.Tag) = "StickyNote")
        ' Clicking the "StickyNote" toolbar label arms placement. A mouse-down at (300, 500) on
        ' the image then creates exactly one note, and DoEvents runs pending messages before the
        ' note's text box is looked up.
        GetType(UCSPVToolbar).GetMethod("Label_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.objTB, {lbl, EventArgs.Empty})
        Dim objPB As Control = frm.objSD.Controls.Find("PictureBox1", True)(0)
        Raise(objPB, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 300, 500, 0))
        Dim note As UCSPVStickyNote = objPB.Controls.OfType(Of UCSPVStickyNote)().Single()
        Application.DoEvents()
        Dim txt As TextBox = AllControls(note).OfType(Of TextBox)().Single()
        txt.Text = "Call the client about box 3"
        ' Leaving the text box copies its text into the Value of the note's reference.
        Raise(txt, "OnLeave", EventArgs.Empty)
        Dim objRef As PVPLibrary.RENVIVANReference = note.Tag
        Assert.Equal("Call the client about box 3", objRef.Value)
        frm.SaveData()
        Assert.Equal("Call the client about box 3", ServerNotes().Single().Value)
        ' Removing the reference also takes the note control off the image. The next save then
        ' leaves the server with no notes.
        frm.RemoveReference(frm.objEngagement.arrRENVIVANPage(1).arrRENVIVANReference.Single(Function(r) r IsNot Nothing AndAlso r.RefType = PVPLibrary.RENVIVANReference.ReferenceTypeEnum.StickyNote))
        Assert.Empty(objPB.Controls.OfType(Of UCSPVStickyNote)())
        frm.SaveData()
        Assert.Empty(ServerNotes())
    End Sub

    ''' <summary>Points a field of the row at a place on the page image, as its add-reference button and a click do.</summary>
    Private Sub PlaceReference(ByVal ctl As Control, ByVal x As Integer, ByVal y As Integer)
        ' The field's private AddReference is invoked with the field as sender. A mouse-down and
        ' mouse-up at the same point then place the reference there.
        ctl.GetType().GetMethod("AddReference", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {ctl, EventArgs.Empty})
        Dim objPB As Control = frm.objSD.Controls.Find("PictureBox1", True)(0)
        Raise(objPB, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
        Raise(objPB, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    <Fact>
    Public Sub RowsOfAPanelAreAddedDeletedMovedToAnotherPanelAndSaved()
        frm.GoToPage(3)
        ' In the panel, Controls(1).Controls(1) holds one control per row, and
        ' Controls(1).Controls(0) holds its buttons, such as Delete.
        Dim box12 As UCSPVCollapsePanelNew = frm.objIF.ObjHtColPnl("BOX12")
        Dim rows As Control = box12.Controls(1).Controls(1)
        ' In row intRow, finds the first text box with the given code that sits at Top 0, that is,
        ' on the row's top line.
        Dim RowField = Function(intRow As Integer, strCode As String) rows.Controls(intRow).Controls.OfType(Of UCSPVTextBox)().First(Function(t) t.objTemplateField.FaxDWPCode = strCode AndAlso t.Top = 0)
        ' The two seeded rows and the blank row; a key typed in the blank row (Shift+W) opens row 3 and stays in it.
        Assert.Equal({"D", "DD", ""}, rows.Controls.Cast(Of Control)().Select(Function(r) RowField(rows.Controls.IndexOf(r), "W2_B12_CODE").ObjTextBox.Text))
        ' Shift+W typed into the blank third row opens a fourth row (count 4), and validation then
        ' commits "W" to row 3.
        Raise(RowField(2, "W2_B12_CODE").ObjTextBox, "OnKeyDown", New KeyEventArgs(Keys.W Or Keys.Shift))
        Raise(RowField(2, "W2_B12_CODE").ObjTextBox, "OnKeyPress", New KeyPressEventArgs("W"c))
        Assert.Equal(4, rows.Controls.Count)
        Raise(RowField(2, "W2_B12_CODE").ObjTextBox, "OnValidating", New CancelEventArgs)
        Dim TypeIn = Sub(txt As TextBox, strText As String)
                         txt.Text = strText
                         Raise(txt, "OnValidating", New CancelEventArgs)
                     End Sub
        PlaceReference(RowField(2, "W2_B12_AMT"), 650, 690)
        ' Typed "310.5" is saved as "310.50" once the row has its reference.
        TypeIn(RowField(2, "W2_B12_AMT").ObjTextBox, "310.5")
        ' Delete row 1: its box, Delete, Yes.
        Raise(rows.Controls(0).Controls.OfType(Of CheckBox)().Single(), "OnClick", EventArgs.Empty)
        ' Row 1 is ticked and Delete pressed; the timer answers the confirmation with the box's
        ' first button.
        box12.Controls(1).Controls(0).Controls.OfType(Of Button)().Single(Function(b) b.Name = "Delete").PerformClick()
        ' Move the seeded row 2 (now first) to box 14.
        Raise(rows.Controls(0).Controls.OfType(Of CheckBox)().Single(), "OnClick", EventArgs.Empty)
        Dim lstTargets As New List(Of String)
        ' This handler waits for the visible "Move Items" dialog and records its tree's targets
        ' once. It selects the first target, then clicks OK through BeginInvoke so the click runs
        ' from the dialog's loop after the tick returns.
        AddHandler tmrDialogs.Tick, Sub()
                                        Dim dlg As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = "Move Items" AndAlso f.Visible)
                                        If dlg Is Nothing OrElse lstTargets.Count > 0 Then Exit Sub
                                        Dim tv As TreeView = dlg.Controls.OfType(Of TreeView)().Single()
                                        lstTargets.AddRange(tv.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                                        tv.SelectedNode = tv.Nodes(0)
                                        Dim btnOk As Button = dlg.Controls.OfType(Of Button)().First()
                                        dlg.BeginInvoke(New MethodInvoker(AddressOf btnOk.PerformClick))
                                    End Sub
        box12.BtnMoveTo.PerformClick()
        Assert.Equal({"Box 14"}, lstTargets)
        ' The data is saved, then reloaded fresh. Like "W2_B1[24]_*" keeps the box 12 and box 14
        ' codes. The moved "DD" row keeps row number 2 under W2_B14, and the new "W" row keeps
        ' number 3, though row 1 was deleted.
        frm.SaveData()
        Dim eng As PVPLibrary.Engagement = New EvriFen.SPVerification With {.SetUrl = url}.PopulateEngagement("s-3", 7, 1001)
        Dim lstRows As List(Of String) = eng.arrRENVIVANPage(3).arrRENVIVANReference.Where(Function(r) r IsNot Nothing AndAlso r.FaxDWPCode Like "W2_B1[24]_*").Select(Function(r) r.FaxDWPCode & " " & r.FaxRowNumber & " " & r.VerifiedValue).ToList()
        Assert.Equal({"W2_B14_DESC 2 DD", "W2_B14_AMT 2 2,300.00", "W2_B12_CODE 3 W", "W2_B12_AMT 3 310.50"}, lstRows)
    End Sub
End Class

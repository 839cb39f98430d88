Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Xml.Linq
Imports PVPLibrary
Imports StandInServer
Imports WELLETIX
Imports Xunit

''' <summary>
''' The verification window's jobs, each from the program's start (OpenVerification, as Main runs it) against the
''' SOAP stand-in server started in this process on a free port, checked in what the server then holds.
''' </summary>
<Collection("CommonCode")>
Public Class VerificationJobsTests
    Implements IDisposable

    Private server As SoapServer
    Private url As String
    Private ReadOnly strArea As String = Path.Combine(Path.GetTempPath(), "welletix-jobs-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The text of each message box the program showed, in order, and how the dialogs are answered.
    ''' </summary>
    Private ReadOnly lstMessages As New List(Of String)
    Private strAnswer As String = "Yes"
    Private WithEvents tmrDialogs As New Timer With {.Interval = 50}
    Private objOnDialog As Func(Of Form, Boolean)

    Public Sub New()
        Directory.CreateDirectory(strArea)
        Serve(XDocument.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.xml")))
        tmrDialogs.Start()
    End Sub

    ''' <summary>
    ''' Starts the stand-in server on a free port with this seed, in place of the one running.
    ''' </summary>
    Private Sub Serve(ByVal seed As XDocument)
        If server IsNot Nothing Then server.Stop()
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = DirectCast(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        seed.Save(Path.Combine(strArea, "seed.xml"))
        server = New SoapServer(New ServiceHandlers(Path.Combine(strArea, "seed.xml"), strArea))
        server.Start(port)
        url = "http://localhost:" & port & "/"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmrDialogs.Stop()
        server.Stop()
        Directory.Delete(strArea, True)
    End Sub

    ''' <summary>
    ''' Answers the open message box with the button strAnswer names (OK where it has no such button), and hands
    ''' any other dialog to objOnDialog.
    ''' </summary>
    Private Sub tmrDialogs_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrDialogs.Tick
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If frm.GetType().Name = "MessageBoxForm" AndAlso frm.Visible Then
                Dim fld As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                lstMessages.Add(CStr(fld.GetValue(frm)))
                Dim buttons = frm.Controls.OfType(Of Button)()
                Dim btn As Button = If(buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = strAnswer), buttons.First())
                btn.PerformClick()
            ElseIf frm.Modal AndAlso objOnDialog IsNot Nothing AndAlso frm.Visible Then
                If objOnDialog(frm) Then objOnDialog = Nothing
            End If
        Next
    End Sub

    Private Function Start(Optional ByVal strOperation As String = "E") As RENVIVANContainer
        Dim frm As RENVIVANContainer = CommonCode.OpenVerification("?EngId=1001&UserId=7&UserName=demo&UserDomain=DEMO&WSP=" & url & "&SPEGUID=t-1&Operation=" & strOperation & "#|" & url & "|" & strArea & "|K")
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>
    ''' The engagement as the server now holds it.
    ''' </summary>
    Private Function Stored() As Engagement
        Return New EvriFen.SPVerification With {.SetUrl = url}.PopulateEngagement("t-1", 7, 1001)
    End Function

    Private Shared Sub Close(ByVal frm As RENVIVANContainer)
        frm.blnSaved = True
        frm.Close()
        frm.Dispose()
    End Sub

    Private Shared Function Invoke(ByVal obj As Object, ByVal strHandler As String) As Object
        Return obj.GetType().GetMethod(strHandler, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(obj, New Object() {obj, EventArgs.Empty})
    End Function

    ''' <summary>
    ''' A designer control of a form, by its name.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(ByVal parent As Control, ByVal strName As String) As T
        Return DirectCast(parent.Controls.Find(strName, True).Single(), T)
    End Function

    ''' <summary>
    ''' Types each value into the page's field of that code, as a user would, and leaves the field (Validating).
    ''' </summary>
    Private Shared Sub Enter(ByVal frm As RENVIVANContainer, ByVal htValues As Dictionary(Of String, String))
        For Each fld As UCSPVTextBox In Fields(frm.objIF)
            Dim objRef As RENVIVANReference = TryCast(fld.Tag, RENVIVANReference)
            If objRef IsNot Nothing AndAlso htValues.ContainsKey(objRef.FaxDWPCode) Then
                Dim txt As TextBox = fld.Controls.OfType(Of TextBox)().First()
                txt.Text = htValues(objRef.FaxDWPCode)
                GetType(Control).GetMethod("OnValidating", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(txt, New Object() {New ComponentModel.CancelEventArgs()})
            End If
        Next
    End Sub

    Private Shared Function Fields(ByVal ctl As Control) As IEnumerable(Of UCSPVTextBox)
        Return ctl.Controls.Cast(Of Control)().SelectMany(Function(c) If(TypeOf c Is UCSPVTextBox, {DirectCast(c, UCSPVTextBox)}, Fields(c)))
    End Function

    <Fact>
    Public Sub SubmitRefusesBlankFieldsAndClosesWhenComplete()
        Dim frm As RENVIVANContainer = Start()
        Try
            frm.SubmitEngagement(False)
            Assert.Equal({"Are you sure you want to submit the engagement?", "There are some blank fields to verify. Please check."}, lstMessages)
            Assert.True(frm.Visible)
            ' Page 1's values, then Refresh (save and load again): the window shows what the server now holds.
            Enter(frm, New Dictionary(Of String, String) From {{"INT_EIN", "12-3456789"}, {"INT_AMT", "1250.75"}})
            frm.objTB.GetType().GetMethod("RefreshEMA", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.objTB, Nothing)
            Assert.Equal("1250.75", frm.objEngagement.arrRENVIVANPage(1).arrRENVIVANReference(3).VerifiedValue)
            Assert.Equal(frm.strTempArea & "/~" & frm.CachingKey, frm.TempArea)
            Assert.Equal(1, frm.objSD.SourceDocCurPageIndex)
            Assert.Same(frm.objIF, Ctl(Of Panel)(frm, "pnlInputForm").Controls.Cast(Of Control)().Single())
            Assert.Same(frm.objTB, Ctl(Of Panel)(frm, "pnlToolbar").Controls.Cast(Of Control)().Single())
            frm.NextPage()
            Enter(frm, New Dictionary(Of String, String) From {{"DIV_FTP", "3.5"}})
            frm.NextPage()
            Enter(frm, New Dictionary(Of String, String) From {{"W2_DATE", "01/31/2012"}})
            frm.SubmitEngagement(False)
            Assert.True(frm.IsDisposed)
            Dim objEng As Engagement = Stored()
            Assert.Equal("3.5", objEng.arrRENVIVANPage(2).arrRENVIVANReference(2).VerifiedValue)
            Assert.Equal("01/31/2012", objEng.arrRENVIVANPage(3).arrRENVIVANReference(2).VerifiedValue)
        Finally
            Close(frm)
        End Try
    End Sub

    <Fact>
    Public Sub AutoSaveIsOfferedAtTheNextStartAndClosingAsksToSave()
        ' Auto-save runs only for an engagement that is not in RENVIVAN.
        Dim seed As XDocument = XDocument.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.xml"))
        seed.Root.Element("Engagement").@strInSPVerification = "N"
        seed.Root.Element("Engagement").@enmSylaNexStatus = "InPreparation"
        seed.Root.Element("Engagement").@intAutoSaveInterval = "1"
        Serve(seed)
        Dim strFile As String = Path.Combine(strArea, "~VW~1001.eng")
        Dim frm As RENVIVANContainer = Start()
        Enter(frm, New Dictionary(Of String, String) From {{"INT_EIN", "12-3456789"}})
        Invoke(frm, "Timer_AutoSave_Tick")
        For i As Integer = 1 To 100
            If File.Exists(strFile) Then Exit For
            Threading.Thread.Sleep(50)
        Next
        Assert.True(File.Exists(strFile))
        ' The program ends without closing (as when it fails); the next start offers what was auto-saved.
        frm.Dispose()
        frm = Start()
        Try
            Assert.StartsWith("GalleVik has recovered the following Application:", lstMessages.Single())
            Assert.Equal("12-3456789", frm.objEngagement.arrRENVIVANPage(1).arrRENVIVANReference(2).VerifiedValue)
            Assert.Equal("", Stored().arrRENVIVANPage(1).arrRENVIVANReference(2).VerifiedValue)
            ' Cancel keeps the window open, and what was auto-saved stays.
            strAnswer = "Cancel"
            frm.Close()
            Assert.False(frm.IsDisposed)
            Assert.True(File.Exists(strFile))
            strAnswer = "Yes"
            ' Closing asks to save; Yes saves, and the auto-save file goes.
            frm.Close()
            Assert.Equal("Do you want to save the changes before closing?", lstMessages.Last())
            Assert.Equal("12-3456789", Stored().arrRENVIVANPage(1).arrRENVIVANReference(2).VerifiedValue)
            Assert.False(File.Exists(strFile))
        Finally
            Close(frm)
        End Try
    End Sub

    <Fact>
    Public Sub QueueWaitingScreenRefreshesAndCloses()
        Dim frm As RENVIVANContainer = Start("R")
        Try
            Assert.Equal("Referencing Application[User : demo (DEMO)]", frm.Text)
            Dim queue As Control = Ctl(Of Control)(frm, "UCSPVQueueWaiting")
            Assert.True(queue.Visible)
            Assert.False(Ctl(Of Panel)(frm, "pnlToolbar").Visible)
            ' Refresh loads again and, with no work, comes back to the waiting screen, ready for the next refresh.
            Ctl(Of Button)(queue, "btnRefresh").PerformClick()
            Assert.Same(queue, Ctl(Of Control)(frm, "UCSPVQueueWaiting"))
            Assert.False(DirectCast(queue, UCSPVQueueWaiting).blnLoadingControls)
            Ctl(Of Button)(queue, "btnClose").PerformClick()
            Assert.True(frm.IsDisposed)
            Assert.Empty(lstMessages)
        Finally
            Close(frm)
        End Try
    End Sub

    <Fact>
    Public Sub ExtraViewerShowsTheSamePage()
        Dim frm As RENVIVANContainer = Start()
        Try
            frm.NextPage()
            Dim btn As Label = frm.objTB.GetObject("MultiMonitor")
            frm.objTB.GetType().GetMethod("Label_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.objTB, New Object() {btn, EventArgs.Empty})
            Dim viewer As SourceDocImageViewerForVW = Application.OpenForms.OfType(Of SourceDocImageViewerForVW)().Single()
            Assert.Equal(2, viewer.CurrentDisplayPageIndex)
            Assert.Equal(502, viewer.objSD.SourceDocCurPageID)
            Assert.Equal("1099-DIV Dividends", DirectCast(viewer.GetType().GetField("cmbFormType", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(viewer), ComboBox).Text)
            Assert.Equal(2, frm.SourceDocChildren.Count)
            viewer.Close()
        Finally
            Close(frm)
        End Try
    End Sub

    <Fact>
    Public Sub PageIdentificationIsSavedWithThePages()
        Dim frm As RENVIVANContainer = Start()
        Try
            ' Page 1 marked superseded and unmarked again: its references are frozen, then free.
            Ctl(Of ComboBox)(frm.objIV, "cmbSuperSeded").SelectedValue = 1
            Assert.True(frm.objEngagement.arrRENVIVANPage(1).arrRENVIVANReference(2).FreezeData)
            Ctl(Of ComboBox)(frm.objIV, "cmbSuperSeded").SelectedValue = 0
            Assert.False(frm.objEngagement.arrRENVIVANPage(1).IsSuperseded Or frm.objEngagement.arrRENVIVANPage(1).arrRENVIVANReference(2).FreezeData)
            ' Page 1 is re-identified as a 1099-DIV: the INT references have no place on it and go.
            ' No to the transfer question keeps the page's type and the list's entries.
            Dim intDiv As Integer = Ctl(Of ComboBox)(frm.objIV, "cmbFormType").FindStringExact("1099-DIV Dividends")
            strAnswer = "No"
            Ctl(Of ComboBox)(frm.objIV, "cmbFormType").SelectedIndex = intDiv
            Assert.Equal({4, 11}, {Ctl(Of ComboBox)(frm.objIV, "cmbFormType").Items.Count, frm.SelectedOCRTemplate.ID})
            Assert.Equal("1099-INT Interest Income", Ctl(Of ComboBox)(frm.objIV, "cmbFormType").Text)
            strAnswer = "Yes"
            Ctl(Of ComboBox)(frm.objIV, "cmbFormType").SelectedIndex = intDiv
            Assert.Equal("Do you want to transfer data from this Form to another?" & vbCrLf & "Click Yes to continue,No to cancel", lstMessages.Distinct().Single())
            Assert.Equal(12, frm.SelectedOCRTemplate.ID)
            ' Page 2 is marked superseded; its fields are frozen.
            frm.NextPage()
            Ctl(Of ComboBox)(frm.objIV, "cmbSuperSeded").SelectedValue = 1
            Assert.True(frm.objEngagement.arrRENVIVANPage(2).IsSuperseded)
            ' Page 3, the last, is reviewed (the options dialog asks once, kept in the user's settings file) and sent for
            ' data entry.
            frm.NextPage()
            objOnDialog = Function(dlg As Form)
                              Ctl(Of RadioButton)(dlg, "RbtnMoveNext").Checked = True
                              Ctl(Of Button)(dlg, "btnOk").PerformClick()
                              Return True
                          End Function
            Ctl(Of CheckBox)(frm.objIV, "chkReview").CheckState = CheckState.Checked
            Assert.Contains(">MoveNext<", File.ReadAllText(Path.Combine(strArea, "WELLETIX_PageSettings_demo.xml")))
            Assert.Equal(3, frm.SelectedPageIndex)
            ' Each page shows its own review mark.
            frm.PreviousPage()
            Assert.False(Ctl(Of CheckBox)(frm.objIV, "chkReview").Checked)
            frm.NextPage()
            Assert.True(Ctl(Of CheckBox)(frm.objIV, "chkReview").Checked)
            Invoke(frm.objIV, "lblSendForDataEntry_Click")
            ' A second send is refused.
            Invoke(frm.objIV, "lblSendForDataEntry_Click")
            Assert.Equal("This page has already been sent for Data entry.", lstMessages.Last())
            frm.SaveData()

            Dim objEng As Engagement = Stored()
            Assert.Equal(12, objEng.arrRENVIVANPage(1).TemplateID)
            Assert.Equal(0, UBound(objEng.arrRENVIVANPage(1).arrRENVIVANReference))
            Assert.Equal(RENVIVANPage.RENVIVANPageType.Superseded, objEng.arrRENVIVANPage(2).PageType)
            Assert.True(objEng.arrRENVIVANPage(2).IsSuperseded)
            Assert.Equal(7, objEng.arrRENVIVANPage(3).ReviewedBySP)
            Assert.Equal(2, CInt(objEng.arrRENVIVANPage(3).Status))

            ' At the next start the saved option is read back: reviewing page 1 asks nothing and moves on; the Reviewed
            ' link shows the option.
            Close(frm)
            frm = Start()
            frm.FirstPage()
            Dim lstShown As New List(Of Boolean)
            objOnDialog = Function(dlg As Form)
                              lstShown.Add(Ctl(Of RadioButton)(dlg, "RbtnMoveNext").Checked)
                              Ctl(Of Button)(dlg, "btnCancel").PerformClick()
                              Return True
                          End Function
            Ctl(Of CheckBox)(frm.objIV, "chkReview").CheckState = CheckState.Checked
            Assert.Equal(2, frm.SelectedPageIndex)
            Assert.Empty(lstShown)
            frm.objIV.GetType().GetMethod("lblReviewed_LinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.objIV, New Object() {frm.objIV, Nothing})
            Assert.Equal({True}, lstShown)
        Finally
            Close(frm)
        End Try
    End Sub
End Class

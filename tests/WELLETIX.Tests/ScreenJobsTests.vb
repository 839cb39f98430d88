Imports System.IO
Imports System.Net
Imports System.Net.Sockets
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

    Private ReadOnly server As SoapServer
    Private ReadOnly url As String
    Private ReadOnly folder As String
    ''' <summary>The launch string, with a temp area (screen settings, caches) of this fixture's own.</summary>
    Private ReadOnly strLaunch As String
    Private frm As RENVIVANContainer

    Public Sub New()
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = DirectCast(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        folder = Path.Combine(Path.GetTempPath(), "welletix-screen-" & port)
        Directory.CreateDirectory(folder)
        server = New SoapServer(New ServiceHandlers(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.xml"), folder))
        server.Start(port)
        url = "http://localhost:" & port & "/"
        strLaunch = "?EngId=1001&UserId=7&UserName=demo&UserDomain=DEMO&WSP=" & url & "&SPEGUID=s-1&Operation=E&FromSC=1#|" & url & "|" & Path.Combine(folder, "area") & "|S1"
        frm = CommonCode.OpenVerification(strLaunch)
        frm.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        frm.blnSaved = True
        frm.Close()
        server.Stop()
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub PagesZoomRotationAndTheSavedScreenLayout()
        Dim objPB As PictureBox = frm.objSD.Controls.Find("PictureBox1", True)(0)
        frm.NextPage()
        Assert.Equal(2, frm.SelectedPageIndex)
        frm.LastPage()
        Assert.Equal(3, frm.SelectedPageIndex)
        frm.PreviousPage()
        Assert.Equal(2, frm.SelectedPageIndex)
        frm.FirstPage()
        Assert.Equal(1, frm.SelectedPageIndex)
        frm.GoToPage(3)
        Assert.Equal(13, frm.SelectedOCRTemplate.ID)
        frm.GoToPage(1)
        Dim intWidth As Integer = objPB.Image.Width
        Dim intHeight As Integer = objPB.Image.Height
        frm.ResetZoom(120)
        Assert.Equal(CInt(intWidth * 1.2), objPB.Image.Width)
        frm.ResetZoom(100)
        Assert.Equal(intWidth, objPB.Image.Width)
        Dim objPage As PVPLibrary.RENVIVANPage = frm.objEngagement.arrRENVIVANPage(1)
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
        frm.blnSaved = True
        frm.Close()
        Assert.Contains("<LastMode>DualMode</LastMode>", File.ReadAllText(Path.Combine(folder, "area", "WELLETIX_ScreenSettingsdemo.xml")))
        frm = CommonCode.OpenVerification(strLaunch)
        frm.Show()
        Assert.True(frm.blnDualMonitorMode)
        Assert.Equal(DockStyle.Left, frm.Controls.Find("pnlInputForm", True)(0).Dock)
    End Sub
End Class

Imports System.Diagnostics
Imports System.IO
Imports WELLETIX
Imports Xunit

''' <summary>
''' The start: the launch string into the globals RENVIVANContainer_Load reads, and the single-instance check.
''' One collection with LoadTests: both work on CommonCode's program-wide state.
''' </summary>
<Collection("CommonCode")>
Public Class StartTests

    <Fact>
    Public Sub LaunchStringSetsTheGlobalsTheLoadReads()
        ' Building the form stores it in CommonCode.objRENVIVAN and fills the globals from the
        ' query; %20 in UserName is decoded, so StrUser reads "Jane Doe".
        Dim frm As RENVIVANContainer = CommonCode.OpenVerification("?EngId=1001&UserId=7&UserName=Jane%20Doe&UserDomain=DEMO&WSP=http://localhost:1/&SPEGUID=g-1&Operation=E&FromSC=1&TaxSoftwareID=2")
        Try
            Assert.Same(frm, CommonCode.objRENVIVAN)
            Assert.Equal(1001, CommonCode.glngEngId)
            Assert.Equal(7, CommonCode.gintUserID)
            Assert.Equal("http://localhost:1/", CommonCode.gstrWebServicePath)
            Assert.Equal("g-1", CommonCode.strGUID)
            Assert.Equal("E", CommonCode.gstrOperationType)
            ' FromSC=1 becomes True.
            Assert.True(CommonCode.gblnFromServiceCenter)
            Assert.Equal(2, CommonCode.gintTaxsoftwareID)
            Assert.Equal("Jane Doe", CommonCode.StrUser)
            ' Without the "|" fields the temp area is a folder of the user's temp folder, keyed WELLETIX.
            Assert.Equal(Path.Combine(Path.GetTempPath(), "WELLETIX"), frm.strTempArea)
            Assert.Equal("WELLETIX", frm.CachingKey)
            ' With no "|" fields, the web site path falls back to the WSP value.
            Assert.Equal("http://localhost:1/", CommonCode.strWebSitePath)
        Finally
            frm.Dispose()
            ' The splash form is closed with the window in Finally, so a failed assert leaves no
            ' windows open for later tests sharing this state.
            CommonCode.frmGIF.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LaunchStringFieldsAfterTheQueryGiveTheTempAreaAndCachingKey()
        Dim frm As RENVIVANContainer = CommonCode.OpenVerification("?EngId=5&UserId=7&WSP=http://localhost:1/&Operation=E#|http://site/|/tmp/welletix-area|R5")
        Try
            Assert.Equal(5, CommonCode.glngEngId)
            Assert.Equal("http://site/", CommonCode.strWebSitePath)
            Assert.Equal("/tmp/welletix-area", frm.strTempArea)
            Assert.Equal("R5", frm.CachingKey)
        Finally
            frm.Dispose()
            CommonCode.frmGIF.Close()
        End Try
    End Sub

    <Fact>
    Public Sub NonNumericUserIdThrowsBeforeAnyWindowIsMade()
        CommonCode.objRENVIVAN = Nothing
        ' The conversion fails inside SetLaunchValues itself, before OpenVerification would build
        ' a window.
        Assert.Throws(Of InvalidCastException)(Sub() CommonCode.SetLaunchValues("?EngId=1001&UserId=abc&WSP=http://localhost:1/"))
    End Sub

    <Fact>
    Public Sub SecondInstanceSeesTheFirstOnesLock()
        ' A new GUID each run keeps this lock apart from any other instance or earlier run.
        Dim strTitle As String = "WELLETIX test " & Guid.NewGuid().ToString("N")
        Dim strLock As String = Path.Combine(Path.GetTempPath(), strTitle & ".lock")
        ' Another process holds the lock, as a running instance would.
        Dim objOther As New ProcessStartInfo("python3", "-c ""import fcntl,sys; f=open(sys.argv[1],'a+'); fcntl.lockf(f, fcntl.LOCK_EX, 1, 0); print('locked', flush=True); sys.stdin.read()"" """ & strLock & """")
        objOther.UseShellExecute = False
        objOther.RedirectStandardInput = True
        objOther.RedirectStandardOutput = True
        Using p As Process = Process.Start(objOther)
            ' Reading "locked" first ensures the lock is already held when AppIsAlreadyRunning
            ' checks.
            Assert.Equal("locked", p.StandardOutput.ReadLine())
            Assert.True(CommonCode.AppIsAlreadyRunning(strTitle))
            ' Closing stdin ends the read, and the process exits; exiting releases its lock, so
            ' the next check finds it free.
            p.StandardInput.Close()
            p.WaitForExit()
        End Using
        Assert.False(CommonCode.AppIsAlreadyRunning(strTitle))
        File.Delete(strLock)
    End Sub
End Class

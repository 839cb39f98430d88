' The SOAP stand-in server's start (stubs/Server): serves the .asmx services of EvriFen's proxies on
' http://localhost:PORT/ (PORT from the command line, 8085 when none is given), seeded from seed.xml beside it,
' and prints the session GUID it hands out; then starts the WCF stand-in (stubs/Server.Wcf) in the same program.
Imports System.IO
Imports System.Threading

Module Program
    Sub Main(ByVal args() As String)
        Dim intPort As Integer = 8085
        If args.Length > 0 Then intPort = CInt(args(0))
        Dim strFolder As String = AppDomain.CurrentDomain.BaseDirectory
        Dim objServer As New SoapServer(New ServiceHandlers(Path.Combine(strFolder, "seed.xml"), strFolder))
        objServer.Start(intPort)
        Console.WriteLine("SOAP stand-in server listening on http://localhost:" & intPort & "/")
        Console.WriteLine("Session GUID it hands out (launch parameter SPEGUID): " & objServer.Services.SessionGuid)
        Try
            WcfStandIn.WcfServer.Start(strFolder)
            Console.WriteLine("WCF stand-in serving AddInsService.svc and UserService.svc over HTTPS (port 443)")
        Catch ex As Exception
            Console.WriteLine("WCF stand-in not started (run stubs/Server.Wcf/setup.sh as root first): " & ex.Message)
        End Try
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module

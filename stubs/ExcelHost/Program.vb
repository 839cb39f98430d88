' The add-in's start: ExcelHost.exe <add-in.dll> [workbook.xlsx] plays Excel for a VSTO add-in (see AddInHost.vb).

Module Program

    <STAThread>
    Function Main(args As String()) As Integer
        If args.Length < 1 Then
            Console.Error.WriteLine("usage: ExcelHost.exe <add-in.dll> [workbook.xlsx]")
            Return 2
        End If
        Application.EnableVisualStyles()
        Dim host As New AddInHost()
        host.LoadAddIn(args(0))
        Try
            host.OpenWorkbook(If(args.Length > 1, args(1), Nothing))
        Catch ex As Runtime.InteropServices.COMException
            Console.Error.WriteLine(ex.Message)
            host.Close()
            Return 1
        End Try
        Application.Run(New HostWindow(host))
        Return 0
    End Function

End Module

Imports Xunit

''' <summary>
''' Runs the example that plays Excel-DNA's part, as its start command does: it registers the
''' add-in's [ExcelFunction] methods and calls LB with what the command line gives.
''' </summary>
Public Class LBTests

    Private Shared Function CallFromExcel(ParamArray args() As String) As String()
        Dim start As New ProcessStartInfo("mono", "ExcelDnaHost.exe ValbeNor.dll " & String.Join(" ", args))
        start.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        Using host = Process.Start(start)
            Dim output = host.StandardOutput.ReadToEnd()
            host.WaitForExit()
            Assert.Equal(0, host.ExitCode)
            Return output.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        End Using
    End Function

    <Fact>
    Public Sub LBIsRegisteredThroughItsAttributeAndAnswersForAFaxCode()
        Dim output = CallFromExcel("LB", "TAX.CY")

        Assert.Equal({"registered LB (GalleVik Function): Enter Fax Codes.", "=LB(""TAX.CY"") -> 1"}, output)
    End Sub

End Class

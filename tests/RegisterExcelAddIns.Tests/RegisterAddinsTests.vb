Imports System.IO
Imports Xunit

''' <summary>
''' Runs the installer as its start command does (mono, MONO_IOMAP=all), from a folder of its own
''' that holds it and the assemblies beside it (the Excel stand-in among them), with Mono's
''' registry moved to a temporary folder: HKCU under HOME, HKLM under MONO_REGISTRY_PATH.
''' </summary>
Public Class RegisterAddinsTests

    Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "RegisterExcelAddIns.Tests." & Guid.NewGuid().ToString("N"))
    Private ReadOnly AppFolder As String = Path.Combine(Root, "app")
    Private Const AddInKey As String = "software/microsoft/office/excel/addins/gallevikaddins"

    Public Sub New()
        Directory.CreateDirectory(AppFolder)
        Dim files = Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll").Concat(
            {"RegisterExcelAddIns.exe", "RegisterExcelAddIns.exe.config"}.Select(Function(f) Path.Combine(AppDomain.CurrentDomain.BaseDirectory, f)))
        For Each file In files
            System.IO.File.Copy(file, Path.Combine(AppFolder, Path.GetFileName(file)))
        Next
    End Sub

    ''' <summary>Runs the installer for an Excel of the given version and returns its log.</summary>
    Private Function Register(excelVersion As String) As String
        Dim start As New ProcessStartInfo("mono", "RegisterExcelAddIns.exe """ & Path.Combine(Root, "addin") & """")
        start.WorkingDirectory = AppFolder
        start.UseShellExecute = False
        start.EnvironmentVariables("HOME") = Path.Combine(Root, "home")
        start.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(Root, "hklm")
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        start.EnvironmentVariables("EXCEL_VERSION") = excelVersion
        Using installer = Process.Start(start)
            installer.WaitForExit()
            Assert.Equal(0, installer.ExitCode)
        End Using
        Return System.IO.File.ReadAllText(Path.Combine(AppFolder, "Errors", "LBErrorlog.txt"))
    End Function

    ''' <summary>The Manifest value under the add-in's key, or Nothing when the key is absent.</summary>
    Private Function Manifest(hive As String) As String
        Dim values = Path.Combine(Root, hive, AddInKey, "values.xml")
        If Not System.IO.File.Exists(values) Then Return Nothing
        Return XDocument.Load(values).Root.Elements("value").Single(Function(v) v.@name = "Manifest").Value
    End Function

    <Fact>
    Public Sub Registers64BitExcelAddInAndLogsRegasm()
        Dim log = Register("16.0")

        Dim expected = AppFolder & "/GalleVikAddIns64\GalleVikAddIns.vsto|vstolocal"
        Assert.Equal(expected, Manifest("home/.mono/registry/CurrentUser"))
        Assert.Equal(expected, Manifest("hklm/LocalMachine"))
        Assert.Contains("regasm.exe", log)
        Assert.Contains("/codebase """ & Path.Combine(Root, "addin") & """", log)
    End Sub

    <Fact>
    Public Sub Excel12RemovesTheMachineKeysAndWritesNone()
        Register("16.0")
        Directory.Delete(Path.Combine(Root, "home"), True)

        Register("12.0")

        Assert.Null(Manifest("hklm/LocalMachine"))
        Assert.Null(Manifest("home/.mono/registry/CurrentUser"))
    End Sub

End Class

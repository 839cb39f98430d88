' Registers an Excel add-in assembly for COM and adjusts the Excel add-in registry entries during
' installation. Main takes the assembly folder from the first argument, or else from the
' executable's base directory. It then detects OS bitness and Excel's version and bitness through
' COM automation, and writes or deletes registry entries based on that. Finally it runs regasm.exe
' with /codebase and logs its output. The registry helpers map a RegistryHive to its root key, and
' every caught failure goes to WriteToErrorLog, which writes under an Errors folder located by the
' shared ClientPath.
Imports System.IO
Imports System.Runtime.InteropServices


Module RegisterAddins

    ' ** Constants ********************************
    Private Const REG_PATH As String = "Software\Microsoft\Office\Excel\Addins\GalleVikAddIns\"
    Private Const REG_EXCEL_ADDINS_PATH As String = "Software\Microsoft\Office\12.0\Excel\Options"
    ''' <summary>
    ''' The Wow6432Node paths are the 32-bit registry view seen from the 64-bit side of a 64-bit
    ''' Windows.
    ''' </summary>
    Private Const REG_PATH64 As String = "SOFTWARE\Wow6432Node\Microsoft\Office\Excel\Addins\GalleVikAddIns\"
    Private Const REG_EXCEL_ADDINS_PATH64 As String = "SOFTWARE\Wow6432Node\Microsoft\Office\12.0\Excel\Options"
    ''' <summary>
    ''' Appended straight to ClientPath with no separator, so it depends on ClientPath ending in a
    ''' backslash, as BaseDirectory normally does.
    ''' </summary>
    Private Const GALLEVIKADDINS_FILE_PATH As String = "GalleVikAddIns64\GalleVikAddIns.vsto|vstolocal"

    Private Const REG_ADDINS_KEY As String = "Manifest"
    ' ************************************************

    Private ClientPath As String = AppDomain.CurrentDomain.BaseDirectory

    Sub Main(ByVal args() As String)
        Dim RegArgs As String = String.Empty
        Dim appPath As String = String.Empty
        Dim regAsmFilePath As String
        Dim xlsVersion As String = String.Empty
        Dim res As String = String.Empty


        If args.Length = 0 Then
            appPath = ClientPath
        Else
            appPath = args(0)
        End If

        ' Quoting keeps folders with spaces intact, e.g. C:\Program Files\App\ becomes /codebase
        ' "C:\Program Files\App\".
        RegArgs = "/codebase " & Chr(34) & appPath & Chr(34)

        Dim OfficeVer As Integer
        Dim bit64 As Boolean

        Try
            bit64 = Is64Bit()
            ' Fills xlsVersion by reference; if Excel cannot be created, xlsVersion stays empty
            ' and the returned bitness is the default 32.
            OfficeVer = getOfficeVersion(xlsVersion)
            'Write Additional key for 64bit machine with 64bit MSOffice
            If bit64 And OfficeVer = 64 Then
                ' The same manifest value goes under both the per-user and the machine-wide hive.
                WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, REG_PATH, REG_ADDINS_KEY, ClientPath & GALLEVIKADDINS_FILE_PATH)
                WriteToRegistry(Microsoft.Win32.RegistryHive.LocalMachine, REG_PATH, REG_ADDINS_KEY, ClientPath & GALLEVIKADDINS_FILE_PATH)
            End If
            'Clean Regestry for 32bit version of Excel on all Operating Systems
            If xlsVersion = "12.0" Then
                ' An empty value name makes Delete_Registry remove the whole key tree instead of
                ' one value.
                Delete_Registry(Microsoft.Win32.RegistryHive.LocalMachine, REG_PATH, "")
                Delete_Registry(Microsoft.Win32.RegistryHive.LocalMachine, REG_EXCEL_ADDINS_PATH, "OPEN")
                'If Office 32bit on 64bit operating systems,clean Register for 64bit version of Excel
                If bit64 Then
                    Delete_Registry(Microsoft.Win32.RegistryHive.LocalMachine, REG_PATH64, "")
                    Delete_Registry(Microsoft.Win32.RegistryHive.LocalMachine, REG_EXCEL_ADDINS_PATH64, "OPEN")
                End If
            End If

            ' For 32-bit Excel on a 64-bit OS, the Framework64 segment is swapped for Framework so
            ' that the 32-bit regasm registers the assembly in the registry view that 32-bit Excel
            ' reads.
            If bit64 And OfficeVer = 32 Then
                regAsmFilePath = Path.Combine(RuntimeEnvironment.GetRuntimeDirectory(), "regasm.exe")
                regAsmFilePath = regAsmFilePath.Replace("Framework64", "Framework")
            Else
                regAsmFilePath = Path.Combine(RuntimeEnvironment.GetRuntimeDirectory(), "regasm.exe")
            End If

            Dim RegAddins As New Process

            With RegAddins
                .StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                .StartInfo.Arguments = RegArgs
                .StartInfo.FileName = regAsmFilePath
                .StartInfo.UseShellExecute = False
                .StartInfo.RedirectStandardInput = True
                .StartInfo.RedirectStandardOutput = True
                .Start()
                Dim seOutput As System.IO.StreamReader = .StandardOutput
                ' ReadToEnd returns only when regasm closes its output, so it also waits for the
                ' tool to finish before the result is logged.
                res = seOutput.ReadToEnd()
                seOutput.Close()
            End With

            RegAddins.Close()

            ' Written on success too, with empty message and stack trace fields, so the log keeps
            ' regasm's report.
            WriteToErrorLog(String.Empty, String.Empty, "GalleVik Installation ExcelAddins Reg Result-" & res)

        Catch ex As Exception
            WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik Installation Error")
        End Try


    End Sub

    Public Function Is64Bit() As Boolean
        Dim ret As Boolean = Environment.Is64BitOperatingSystem
        If (ret) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns 32 or 64 and hands Excel's version string back through version; on any failure it
    ''' logs the error and returns the default of 32.
    ''' </summary>
    Public Function getOfficeVersion(ByRef version As String) As Integer
        Dim bit_32_64 As Integer = 32
        Dim Excel As Object
        Try
            Excel = CreateObject("Excel.Application")
            version = Excel.Version.ToString
            ' Versions 12.0 and 10.0 are taken as 32-bit without probing the process.
            If (version = "12.0" Or version = "10.0") Then
                bit_32_64 = 32
            Else
                ' Late-bound call; a pointer-sized value of 8 bytes means Excel runs as a 64-bit
                ' process.
                If System.Runtime.InteropServices.Marshal.SizeOf(Excel.HinstancePtr) = 8 Then
                    bit_32_64 = 64
                Else
                    bit_32_64 = 32
                End If
            End If
            Marshal.ReleaseComObject(Excel)
        Catch ex As Exception
            WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik Installation Error")
        Finally
            Excel = Nothing
        End Try
        ' Collecting and running finalizers after the COM release lets the automation instance of
        ' Excel let go of its references and exit.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Return bit_32_64
    End Function


    ''' <summary>
    ''' Returns True after deleting, and False when the subkey does not exist. On an exception it
    ''' logs and falls off the end, which yields the Boolean default False.
    ''' </summary>
    Public Function Delete_Registry(ByVal ParentKeyHive As Microsoft.Win32.RegistryHive, ByVal SubKeyName As String, ByVal ValueName As String) As Boolean

        Try
            Dim Key As Microsoft.Win32.RegistryKey
            Select Case ParentKeyHive
                Case Microsoft.Win32.RegistryHive.ClassesRoot
                    Key = Microsoft.Win32.Registry.ClassesRoot
                Case Microsoft.Win32.RegistryHive.CurrentConfig
                    Key = Microsoft.Win32.Registry.CurrentConfig
                Case Microsoft.Win32.RegistryHive.CurrentUser
                    Key = Microsoft.Win32.Registry.CurrentUser
                Case Microsoft.Win32.RegistryHive.DynData
                    Key = Microsoft.Win32.Registry.DynData
                Case Microsoft.Win32.RegistryHive.LocalMachine
                    Key = Microsoft.Win32.Registry.LocalMachine
                Case Microsoft.Win32.RegistryHive.PerformanceData
                    Key = Microsoft.Win32.Registry.PerformanceData
                Case Microsoft.Win32.RegistryHive.Users
                    Key = Microsoft.Win32.Registry.Users
            End Select

            ' Opened writable because DeleteValue needs write access.
            Dim RegKey As Microsoft.Win32.RegistryKey = Key.OpenSubKey(SubKeyName, True)
            If RegKey Is Nothing Then
                Return False
            End If
            Try
                If ValueName.Length = 0 Then
                    Key.DeleteSubKeyTree(SubKeyName)
                Else
                    RegKey.DeleteValue(ValueName)
                End If
            Finally
                RegKey.Close()
            End Try
            Return True
        Catch ex As Exception
            WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik Installation Error")
        End Try
    End Function

    ''' <summary>
    ''' Opens the subkey for writing, creates it if absent, and sets the value. Returns True on
    ''' success and False after logging any exception.
    ''' </summary>
    Public Function WriteToRegistry(ByVal ParentKeyHive As Microsoft.Win32.RegistryHive, ByVal SubKeyName As String, _
       ByVal ValueName As String, ByVal Value As Object) As Boolean
        Dim result As Boolean
        Try

            Dim Key As Microsoft.Win32.RegistryKey
            Select Case ParentKeyHive
                Case Microsoft.Win32.RegistryHive.ClassesRoot
                    Key = Microsoft.Win32.Registry.ClassesRoot
                Case Microsoft.Win32.RegistryHive.CurrentConfig
                    Key = Microsoft.Win32.Registry.CurrentConfig
                Case Microsoft.Win32.RegistryHive.CurrentUser
                    Key = Microsoft.Win32.Registry.CurrentUser
                Case Microsoft.Win32.RegistryHive.DynData
                    Key = Microsoft.Win32.Registry.DynData
                Case Microsoft.Win32.RegistryHive.LocalMachine
                    Key = Microsoft.Win32.Registry.LocalMachine
                Case Microsoft.Win32.RegistryHive.PerformanceData
                    Key = Microsoft.Win32.Registry.PerformanceData
                Case Microsoft.Win32.RegistryHive.Users
                    Key = Microsoft.Win32.Registry.Users
            End Select
            Dim RegKey As Microsoft.Win32.RegistryKey = Key.OpenSubKey(SubKeyName, True)
            If RegKey Is Nothing Then
                ' CreateSubKey also creates any missing intermediate keys along the path.
                RegKey = Key.CreateSubKey(SubKeyName)
            End If
            Try
                RegKey.SetValue(ValueName, Value)
            Finally
                RegKey.Close()
            End Try
            result = True
        Catch ex As Exception
            result = False
            WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik Installation Error")
        End Try
        Return result

    End Function

    ''' <summary>
    ''' Never throws: its own failures are shown in a message box, because there is no log left to
    ''' report them to.
    ''' </summary>
    Public Sub WriteToErrorLog(ByVal msg As String, ByVal stkTrace As String, ByVal title As String)
        Try
            Dim Strfilepath As String = ClientPath
            If Not System.IO.Directory.Exists(Strfilepath & "\Errors\") Then
                System.IO.Directory.CreateDirectory(Strfilepath & "\Errors\")
            End If

            ' OpenOrCreate followed by an immediate close only makes sure errlog.txt exists,
            ' leaving any existing content as it was.
            Dim fs As FileStream = New FileStream(Strfilepath & "\Errors\errlog.txt", FileMode.OpenOrCreate, FileAccess.ReadWrite)

            Dim s As StreamWriter = New StreamWriter(fs)
            s.Close()
            fs.Close()

            ' Append mode adds each five-line entry at the end of LBErrorlog.txt and creates the
            ' file on first use.
            Dim fs1 As FileStream = New FileStream(Strfilepath & "\Errors\LBErrorlog.txt", FileMode.Append, FileAccess.Write)

            Dim s1 As StreamWriter = New StreamWriter(fs1)
            s1.Write("Title: " + title + vbCr & vbLf)
            s1.Write("Message: " + msg + vbCr & vbLf)
            s1.Write("StackTrace: " + stkTrace + vbCr & vbLf)
            s1.Write("Date/Time: " + DateTime.Now.ToString() + vbCr & vbLf)
            s1.Write("================================================" + vbCr & vbLf)
            s1.Close()
            fs1.Close()
        Catch exp As Exception
            MsgBox(exp.Message)
        End Try

    End Sub

End Module

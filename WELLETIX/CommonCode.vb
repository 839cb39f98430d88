Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions
Imports PVPLibrary

''' <summary>
''' Program-wide state and helpers of the verification program: the launch values, the open
''' verification window (objRENVIVAN), the loading screen, error logging and the field checks
''' shared by the input controls.
''' </summary>
Public Module CommonCode

#Region "Launch values"
    ' Set by Main from the launch string; RENVIVANContainer_Load copies them into the working values.
    Public glngEngId As Integer
    Public gintUserID As Integer
    Public gintTaxsoftwareID As Integer
    Public gstrWebServicePath As String
    Public gstrOperationType As String
    Public gstrDBPath As String = ""
    Public gblnFromServiceCenter As Boolean
    Public strGUID As String
#End Region

#Region "Working values"
    Public objRENVIVAN As RENVIVANContainer
    Public objEMA As EMAContainer
    Public frmGIF As Loading
    Public objLoading As Loading
    Public objCookie As System.Net.CookieContainer
    Public DSAllProforma As DataSet
    ' Highest row number per collapse panel, keyed by the panel's Name.
    Public HtMaxRowNumber As New Hashtable
    Public K1PanelName As New ArrayList
    Public CustomEngagement As Boolean

    Public DBPath As String = ""
    Public intEngagementID As Integer
    Public intTaxsoftwareID As Integer
    Public intTaxYear As Integer
    Public intEngTypeID As Integer
    Public intCurEngFormID As Integer
    Public intCurFormTypeID As Integer
    Public DomainID As Integer
    Public strDomain As String
    Public strClientNumber As String
    Public strEng As String
    Public strRWWebServicePath As String
    Public strWebSitePath As String
    Public strImageCachePath As String
    Public LocalFolder As String
    Public StrUser As String
    Public StrEMsgTitle As String = "GalleVik"
    Public strCaption As String = "GalleVik Verification"
    Public strMessage As String
    Public StrCurFormName As String = ""
    Public strFormNewEdit As String
    Public strSourceDocumentStatus As String
    Public strUCVerification As String = ""

    Public blnFirstclickP As Boolean
    Public blnMoveNextPageP As Boolean
    Public blnMoveNextPageR As Boolean
    Public blnInProcess As Boolean
    Public blnUserPreparer As Boolean
    Public blnFormLoad As Boolean

    ' Held open while this instance runs; their locks mark the instance as running.
    Private lstInstanceLocks As New List(Of FileStream)
#End Region

#Region "Start"
    ''' <summary>
    ''' Starts the program from a launch string such as
    ''' "?EngId=1&amp;UserId=7&amp;WSP=http://host/&amp;SPEGUID=g&amp;Operation=E", optionally followed by
    ''' "#|website path|temp area|caching key".
    ''' </summary>
    Public Sub Main()
        Application.EnableVisualStyles()
        Try
            Application.Run(OpenVerification(Microsoft.VisualBasic.Command()))
        Catch ex As Exception
            If frmGIF IsNot Nothing Then frmGIF.Close()
            frmGIF = Nothing
            FuncWebServiceErrorCheck(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the loading screen and makes the verification window for the launch string. Without
    ''' the "|" fields the website path is WSP and the temp area a WELLETIX folder in the user's
    ''' temp folder.
    ''' </summary>
    Public Function OpenVerification(ByVal strCommandLine As String) As RENVIVANContainer
        StartVerification(False)
        SetLaunchValues(strCommandLine)
        objRENVIVAN = New RENVIVANContainer(strCommandLine)
        If UBound(strCommandLine.Split("|"c)) < 3 Then
            strCommandLine = "|" & gstrWebServicePath & "|" & Path.Combine(Path.GetTempPath(), "WELLETIX") & "|WELLETIX"
        End If
        objRENVIVAN.SetAppVariables(strCommandLine)
        Return objRENVIVAN
    End Function

    ''' <summary>
    ''' Copies the launch string's values into the launch globals. A non-numeric EngId or UserId
    ''' throws InvalidCastException.
    ''' </summary>
    Public Sub SetLaunchValues(ByVal strCommandLine As String)
        Dim objParseParam As New CommandLine
        objParseParam.setParameterDetail(strCommandLine)
        glngEngId = CInt(objParseParam.EngId)
        gintUserID = CInt(objParseParam.UserId)
        gintTaxsoftwareID = objParseParam.TaxSoftwareID
        gstrWebServicePath = objParseParam.WebServicePath
        gstrOperationType = objParseParam.OperationType
        gblnFromServiceCenter = (objParseParam.FromSC = "1" OrElse LCase(objParseParam.FromSC) = "true")
        gstrDBPath = objParseParam.DomainFullName & ""
        strGUID = objParseParam.GUID
    End Sub

    ''' <summary>
    ''' Shows the loading screen. With blnClose it closes itself once blnInProcess is cleared.
    ''' </summary>
    Public Sub StartVerification(ByVal blnClose As Boolean)
        If frmGIF Is Nothing OrElse frmGIF.IsDisposed Then
            frmGIF = New Loading(IIf(strMessage = "", "Please wait !!! GalleVik is loading...", strMessage), blnClose)
        End If
        frmGIF.Show()
        frmGIF.Refresh()
    End Sub

    Public Sub SetLoadingMessage(ByVal strActivity As String)
        If frmGIF Is Nothing OrElse frmGIF.IsDisposed Then Exit Sub
        frmGIF.CurrentActivity = strActivity
        If Not frmGIF.InvokeRequired Then
            frmGIF.lblCurrActivity.Text = strActivity
            frmGIF.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' True when another instance already holds the lock named after strAppTitle.
    ''' </summary>
    Public Function AppIsAlreadyRunning(ByVal strAppTitle As String) As Boolean
        Dim fs As New FileStream(Path.Combine(Path.GetTempPath(), strAppTitle & ".lock"), FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
        Try
            fs.Lock(0, 1)
        Catch ex As IOException
            fs.Close()
            Return True
        End Try
        ' Kept open: closing any handle of the file would release this process's lock.
        lstInstanceLocks.Add(fs)
        Return False
    End Function
#End Region

#Region "Errors"
    Public ReadOnly Property ErrorLogPath() As String
        Get
            Return Path.Combine(Path.GetTempPath(), "WELLETIX_ErrorLog.txt")
        End Get
    End Property

    ''' <summary>
    ''' Appends the error to the log file and, with blnShowMessage, tells the user.
    ''' </summary>
    Public Sub WriteErrorInFile(ByVal ex As Exception, Optional ByVal blnShowMessage As Boolean = False, Optional ByVal intErrorCode As Integer = 0)
        Try
            File.AppendAllText(ErrorLogPath, Now.ToString("yyyy-MM-dd HH:mm:ss") & " [" & intErrorCode & "] " & ex.GetType().Name & ": " & ex.Message & vbCrLf & ex.StackTrace & vbCrLf)
        Catch exLog As Exception
        End Try
        If blnShowMessage Then
            MessageBox.Show(ex.Message, StrEMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Logs an error and shows it in the error dialog.
    ''' </summary>
    Public Sub FuncWebServiceErrorCheck(ByVal ex As Exception)
        WriteErrorInFile(ex, False, 0)
        Try
            Dim frmError As New ErrorDisplay
            Dim strHeading As String = ex.GetType().Name
            If TypeOf ex Is System.Net.WebException OrElse TypeOf ex Is System.Web.Services.Protocols.SoapException Then
                strHeading = "Web service error"
            End If
            frmError.ShowButtons(False, False, False, False, ex, 0, strHeading, ex.Message)
            frmError.ShowDialog()
            frmError.Dispose()
        Catch exShow As Exception
            MessageBox.Show(ex.Message, StrEMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Files and folders"
    Public Function GetFolderPath(ByVal TempArea As String) As String
        Return New DataCache().GetFolderPath(TempArea)
    End Function

    ''' <summary>
    ''' The folder named by the environment variable when it is set, else strDefault.
    ''' </summary>
    Public Function GetEnvironmentVariablePath(ByVal strVariable As String, ByVal strDefault As String) As String
        Dim strValue As String = Environment.GetEnvironmentVariable(strVariable)
        If String.IsNullOrEmpty(strValue) Then Return strDefault
        Return strValue
    End Function

    Public Function ConvertFileToBytes(ByVal strFileName As String) As Byte()
        Return File.ReadAllBytes(strFileName)
    End Function

    Public Sub ConvertBytesToFile(ByVal bytData() As Byte, ByVal strFileName As String)
        File.WriteAllBytes(strFileName, bytData)
    End Sub

    ''' <summary>
    ''' Clears hidden and read-only marks on the folder and everything in it so that it can be
    ''' deleted.
    ''' </summary>
    Public Sub ClearFolderHide(ByVal strPath As String)
        Dim objDir As New DirectoryInfo(strPath)
        If Not objDir.Exists Then Exit Sub
        For Each objFile As FileSystemInfo In objDir.GetFileSystemInfos("*", SearchOption.AllDirectories)
            objFile.Attributes = IIf(TypeOf objFile Is DirectoryInfo, FileAttributes.Directory, FileAttributes.Normal)
        Next
        objDir.Attributes = FileAttributes.Directory
    End Sub
#End Region

#Region "Formatting and sorting"
    ''' <summary>
    ''' Groups thousands: an amount keeps two decimals when it has any ("1234.5" gives "1,234.50"),
    ''' a quantity keeps its own decimals ("1234.125" gives "1,234.125"). Text that is not a
    ''' number is returned as it is.
    ''' </summary>
    Public Function FormatAmt(ByVal strAmount As String, Optional ByVal blnAmount As Boolean = True) As String
        Dim strValue As String = Replace(Replace(Trim(strAmount & ""), ",", ""), "$", "")
        If strValue = "" OrElse Not IsNumeric(strValue) Then Return strAmount
        Dim decValue As Decimal = CDec(strValue)
        If blnAmount Then
            If decValue = Decimal.Truncate(decValue) Then Return Format(decValue, "#,##0")
            Return Format(decValue, "#,##0.00")
        End If
        Return Format(decValue, "#,##0.##########")
    End Function

    ''' <summary>
    ''' Sorts a 1-based reference array in DisplaySequence order; slot 0 stays where it is.
    ''' </summary>
    Public Sub DoSortNew(ByVal arrRef As Array)
        If arrRef Is Nothing OrElse arrRef.Length <= 2 Then Exit Sub
        Array.Sort(arrRef, 1, arrRef.Length - 1)
    End Sub
#End Region

#Region "Field checks"
    Private Sub RejectEntry(ByVal sender As Object, ByVal strMessage As String)
        sender.Text = ""
        If objRENVIVAN IsNot Nothing Then objRENVIVAN.blnIsAnyValidationFailed = True
        sender.Focus()
        MessageBox.Show(strMessage, StrEMsgTitle)
    End Sub

    ''' <summary>
    ''' EIN: ##-#######; nine digits are dashed.
    ''' </summary>
    Public Sub DoEINValidation(ByVal sender As Object, ByVal e As CancelEventArgs)
        Dim strNum As String = Trim(sender.Text)
        If strNum = "" Then Exit Sub
        If IsNumeric(strNum) AndAlso Len(strNum) = 9 Then strNum = strNum.Substring(0, 2) & "-" & strNum.Substring(2, 7)
        If Regex.IsMatch(strNum, "^\d{2}\-\d{7}$") Then
            sender.Text = strNum
        Else
            RejectEntry(sender, "Value must be EIN: ##-#######")
        End If
    End Sub

    ''' <summary>
    ''' Telephone: ###-###-####; ten digits are dashed.
    ''' </summary>
    Public Sub IsValidTEL(ByVal sender As Object, ByVal e As CancelEventArgs)
        Dim strNum As String = Trim(sender.Text)
        If strNum = "" Then Exit Sub
        If IsNumeric(strNum) AndAlso Len(strNum) = 10 Then strNum = strNum.Substring(0, 3) & "-" & strNum.Substring(3, 3) & "-" & strNum.Substring(6, 4)
        If Regex.IsMatch(strNum, "^\d{3}\-\d{3}\-\d{4}$") Then
            sender.Text = strNum
        Else
            RejectEntry(sender, "Value must be Telephone: ###-###-####")
        End If
    End Sub

    ''' <summary>
    ''' A percentage: a number, with or without "%", from -100 to 100.
    ''' </summary>
    Public Function PercentageCheck(ByVal strPct As String, ByVal intTaxSoftware As Integer) As Boolean
        Dim strValue As String = Replace(strPct & "", "%", "")
        If Not IsNumeric(strValue) Then Return False
        Return Math.Abs(CDbl(strValue)) <= 100
    End Function
#End Region

#Region "Dates"
    ' A leading "-" (kept for tax software 2) is not part of the date.
    Private Function DatePart(ByVal strDate As String) As String
        strDate = strDate & ""
        If strDate.StartsWith("-") Then Return strDate.Substring(1)
        Return strDate
    End Function

    Private Function PadParts(ByVal strDate As String, ByVal intParts As Integer) As String
        Dim arrPart() As String = Split(strDate & "", "/")
        If UBound(arrPart) <> intParts - 1 Then Return strDate
        For i As Integer = 0 To intParts - 1
            If i < 2 AndAlso Len(arrPart(i)) = 1 Then arrPart(i) = "0" & arrPart(i)
        Next
        Return Join(arrPart, "/")
    End Function

    ''' <summary>M/D/YYYY gives MM/DD/YYYY.</summary>
    Public Function PadDateMonth(ByVal strDate As String) As String
        Return PadParts(strDate, 3)
    End Function

    ''' <summary>M/YYYY gives MM/YYYY.</summary>
    Public Function PadMMYYYY(ByVal strDate As String) As String
        Return PadParts(strDate, 2)
    End Function

    ''' <summary>M/YY (or M/D) gives MM/YY (or MM/DD).</summary>
    Public Function PadMMYY(ByVal strDate As String) As String
        Return PadParts(strDate, 2)
    End Function

    ''' <summary>
    ''' A full date MM/DD/YYYY (or with "-" between the parts) that exists in the calendar.
    ''' </summary>
    Public Function IsValidStringDate(ByVal strDate As String) As Boolean
        Dim dtValue As Date
        Return Date.TryParseExact(DatePart(strDate), New String() {"MM/dd/yyyy", "MM-dd-yyyy"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtValue)
    End Function

    ''' <summary>MM/YYYY with a month from 1 to 12.</summary>
    Public Function CheckMMYYYYDate(ByVal strDate As String) As Boolean
        Dim m As Match = Regex.Match(DatePart(strDate), "^(\d{2})/(\d{4})$")
        Return m.Success AndAlso CInt(m.Groups(1).Value) >= 1 AndAlso CInt(m.Groups(1).Value) <= 12
    End Function

    ''' <summary>
    ''' MM/YY when strSecond is "YY"; MM/DD, a day that the month has, when it is "DD".
    ''' </summary>
    Public Function CheckMMYYDate(ByVal strDate As String, ByVal strSecond As String) As Boolean
        Dim m As Match = Regex.Match(DatePart(strDate), "^(\d{2})/(\d{2})$")
        If Not m.Success Then Return False
        Dim intMonth As Integer = CInt(m.Groups(1).Value)
        If intMonth < 1 OrElse intMonth > 12 Then Return False
        If strSecond = "DD" Then
            Dim intDay As Integer = CInt(m.Groups(2).Value)
            Return intDay >= 1 AndAlso intDay <= Date.DaysInMonth(2000, intMonth)
        End If
        Return True
    End Function

    ''' <summary>
    ''' True for VAR or VARIOUS, in any case, where the field accepts "various".
    ''' </summary>
    Public Function CheckVarDate(ByVal strDate As String, ByVal intTaxSoftware As Integer, ByVal blnAcceptVAR As Boolean) As Boolean
        If Not blnAcceptVAR Then Return False
        Dim strValue As String = UCase(Trim(strDate & ""))
        Return strValue = "VAR" OrElse strValue = "VARIOUS"
    End Function

    Public Function CheckVarDateMMYYYY(ByVal strDate As String, ByVal intTaxSoftware As Integer, ByVal blnAcceptVAR As Boolean) As Boolean
        Return CheckVarDate(strDate, intTaxSoftware, blnAcceptVAR)
    End Function

    Public Function CheckVarDateMMYY(ByVal strDate As String, ByVal intTaxSoftware As Integer, ByVal blnAcceptVAR As Boolean) As Boolean
        Return CheckVarDate(strDate, intTaxSoftware, blnAcceptVAR)
    End Function

    Public Function CheckVarDateMMDD(ByVal strDate As String, ByVal intTaxSoftware As Integer, ByVal blnAcceptVAR As Boolean) As Boolean
        Return CheckVarDate(strDate, intTaxSoftware, blnAcceptVAR)
    End Function

    ''' <summary>
    ''' An all-nines date stands for "various"; anything else is returned as it is.
    ''' </summary>
    Public Function AutoConVarDate(ByVal strDate As String, ByVal intTaxSoftware As Integer, ByVal intYear As Integer) As String
        If Regex.IsMatch(strDate & "", "^[9/]+$") Then Return "VARIOUS"
        Return strDate
    End Function

    Public Function AutoConVarDateMMYYYY(ByVal strDate As String, ByVal intTaxSoftware As Integer, ByVal intYear As Integer) As String
        Return AutoConVarDate(strDate, intTaxSoftware, intYear)
    End Function

    Public Function AutoConVarDateMMYY(ByVal strDate As String, ByVal intTaxSoftware As Integer, ByVal intYear As Integer) As String
        Return AutoConVarDate(strDate, intTaxSoftware, intYear)
    End Function

    ''' <summary>
    ''' The calendar's date as MM/YYYY (intYearDigits 4), MM/YY (2) or MM/DD (0).
    ''' </summary>
    Public Function ConvDateMMYYYY(ByVal dtDate As Object, ByVal intYearDigits As Integer) As String
        If dtDate Is Nothing OrElse Not IsDate(dtDate) Then Return ""
        Select Case intYearDigits
            Case 4
                Return Format(CDate(dtDate), "MM/yyyy")
            Case 2
                Return Format(CDate(dtDate), "MM/yy")
            Case Else
                Return Format(CDate(dtDate), "MM/dd")
        End Select
    End Function

    ''' <summary>
    ''' Normalises a typed date of the given form (digits only, unpadded, "various") and returns
    ''' it, or Nothing when it is not a date of that form.
    ''' </summary>
    Private Function NormaliseDate(ByVal str As String, ByVal strForm As String, ByVal intTaxSoftware As Integer, ByVal intYear As Integer, ByVal blnAcceptVAR As Boolean) As String
        Dim intDigits As Integer = Len(Replace(strForm, "/", ""))
        If blnAcceptVAR Then str = AutoConVarDate(str, intTaxSoftware, intYear)
        If CheckVarDate(str, intTaxSoftware, blnAcceptVAR) Then Return UCase(str)
        Dim strSign As String = IIf(intTaxSoftware = Engagement.TaxSoftwareEnum.Lacerte AndAlso str.StartsWith("-"), "-", "")
        str = DatePart(str)
        If IsNumeric(str) AndAlso Len(str) = intDigits Then
            str = str.Substring(0, 2) & "/" & str.Substring(2)
            If intDigits = 8 Then str = str.Substring(0, 5) & "/" & str.Substring(5)
        Else
            str = PadParts(Replace(str, "-", "/"), IIf(intDigits = 8, 3, 2))
        End If
        Select Case strForm
            Case "MM/DD/YYYY"
                If Not IsValidStringDate(str) Then Return Nothing
            Case "MM/YYYY"
                If Not CheckMMYYYYDate(str) Then Return Nothing
            Case "MM/YY"
                If Not CheckMMYYDate(str, "YY") Then Return Nothing
            Case Else
                If Not CheckMMYYDate(str, "DD") Then Return Nothing
        End Select
        Return strSign & str
    End Function

    Private Sub ValidateDate(ByVal sender As Object, ByVal strForm As String, ByVal intTaxSoftware As Integer, ByVal intYear As Integer, ByVal blnAcceptVAR As Boolean)
        sender.Text = Trim(sender.Text)
        If sender.Text = "" Then Exit Sub
        Dim str As String = NormaliseDate(sender.Text, strForm, intTaxSoftware, intYear, blnAcceptVAR)
        If str Is Nothing Then
            RejectEntry(sender, "Invalid Date: " & strForm)
        Else
            sender.Text = str
        End If
    End Sub

    Public Sub DoDateValidation(ByVal sender As Object, ByVal e As EventArgs, ByVal intTaxSoftware As Integer, ByVal intYear As Integer, ByVal blnAcceptVAR As Boolean)
        ValidateDate(sender, "MM/DD/YYYY", intTaxSoftware, intYear, blnAcceptVAR)
    End Sub

    Public Sub DoDateMMYYYYValidation(ByVal sender As Object, ByVal e As EventArgs, ByVal intTaxSoftware As Integer, ByVal intYear As Integer, ByVal blnAcceptVAR As Boolean)
        ValidateDate(sender, "MM/YYYY", intTaxSoftware, intYear, blnAcceptVAR)
    End Sub

    Public Sub DoDateMMYYValidation(ByVal sender As Object, ByVal e As EventArgs, ByVal intTaxSoftware As Integer, ByVal intYear As Integer, ByVal blnAcceptVAR As Boolean)
        ValidateDate(sender, "MM/YY", intTaxSoftware, intYear, blnAcceptVAR)
    End Sub

    Public Sub DoDateMMDDValidation(ByVal sender As Object, ByVal e As EventArgs, ByVal intTaxSoftware As Integer, ByVal intYear As Integer, ByVal blnAcceptVAR As Boolean)
        ValidateDate(sender, "MM/DD", intTaxSoftware, intYear, blnAcceptVAR)
    End Sub
#End Region

    ''' <summary>Paint of a toolbar button's label (UCSPVToolbar, SourceDocImageViewerForVW): its hover border, drawn
    ''' while the pointer is over it. Under Mono a change of BorderStyle recreates the label's window, which raised
    ''' MouseLeave/MouseEnter again and again and lost clicks that came meanwhile.</summary>
    Public Sub ToolbarLabel_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim objLabel As Label = sender
        If objLabel.ClientRectangle.Contains(objLabel.PointToClient(Cursor.Position)) Then ControlPaint.DrawBorder(e.Graphics, objLabel.ClientRectangle, SystemColors.WindowFrame, ButtonBorderStyle.Solid)
    End Sub

End Module

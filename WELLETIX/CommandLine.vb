''' <summary>
''' Parses a launch string of the form path?key=value&amp;key=value#fragment into read-only settings
''' such as engagement, user, tax year, web-service path and flags. setParameterDetail is the only
''' code that fills the backing fields, so it must run before the properties are read. Until then
''' the strings are Nothing, except IsRDCDisabled, which starts as an empty string, and the numbers
''' and IsReadOnly hold their defaults. Most values pass through ReplaceSpace before strings are
''' stored or numbers converted.
''' </summary>
Public Class CommandLine
    Private p_EngId As String
    Private p_UserId As String
    Private p_FromSC As String
    Private p_UserName As String
    Private p_EngagementTypeID As Integer
    Private p_TaxSoftwareID As Integer
    Private p_IsRDCDisabled As String = ""
    Private p_TaxYear As Integer
    Private p_WebServicePath As String
    Private p_OperationType As String
    Private p_UserDomain As String
    Private p_GUID As String
    Private p_DomainFullName As String
    Private p_UserEmail As String
    Private p_OpenMultipleApp As Integer
    Private p_IsFaxData As Integer
    Private p_IsReadOnly As Boolean

    Public ReadOnly Property EngId As String
        Get
            Return p_EngId
        End Get
    End Property

    Public ReadOnly Property UserId As String
        Get
            Return p_UserId
        End Get
    End Property

    Public ReadOnly Property FromSC As String
        Get
            Return p_FromSC
        End Get
    End Property

    Public ReadOnly Property UserName As String
        Get
            Return p_UserName
        End Get
    End Property

    Public ReadOnly Property EngagementTypeID As Integer
        Get
            Return p_EngagementTypeID
        End Get
    End Property

    Public ReadOnly Property TaxSoftwareID As Integer
        Get
            Return p_TaxSoftwareID
        End Get
    End Property

    Public ReadOnly Property IsRDCDisabled As String
        Get
            Return p_IsRDCDisabled
        End Get
    End Property

    Public ReadOnly Property TaxYear As Integer
        Get
            Return p_TaxYear
        End Get
    End Property

    Public ReadOnly Property WebServicePath As String
        Get
            Return p_WebServicePath
        End Get
    End Property

    Public ReadOnly Property OperationType As String
        Get
            Return p_OperationType
        End Get
    End Property

    Public ReadOnly Property UserDomain As String
        Get
            Return p_UserDomain
        End Get
    End Property

    Public ReadOnly Property GUID As String
        Get
            Return p_GUID
        End Get
    End Property

    Public ReadOnly Property DomainFullName As String
        Get
            Return p_DomainFullName
        End Get
    End Property

    Public ReadOnly Property UserEmail As String
        Get
            Return p_UserEmail
        End Get
    End Property

    Public ReadOnly Property OpenMultipleApp As Integer
        Get
            Return p_OpenMultipleApp
        End Get
    End Property

    Public ReadOnly Property IsFaxData As Integer
        Get
            Return p_IsFaxData
        End Get
    End Property

    Public ReadOnly Property IsReadOnly As Boolean
        Get
            Return p_IsReadOnly
        End Get
    End Property
    Public Sub setParameterDetail(ByVal commLine As String)
        Dim ai() As String, m() As String
        Dim s As Short
        Dim e As Short
        Dim L As Short
        ' InStr gives 1-based positions and returns 0 when the character is absent. The positions
        ' are stored in Short, so a position past 32767 raises an overflow.
        s = InStr(commLine, "?")
        e = InStr(commLine, "#")
        L = e - s
        Dim param As String
        ' For example, with "a?x=1#z", s is 2 and e is 6, so L is 4 and Mid takes 3 characters
        ' from position 3, giving "x=1". If there is no "#", or a "#" comes before the "?", L is
        ' not positive and everything after the "?" is taken. With neither character, s is 0 and
        ' the whole string is used.
        If L > 0 Then
            param = Mid(commLine, s + 1, L - 1)
        Else
            param = Mid(commLine, s + 1)
        End If
        ai = Split(param, "&")
        ' s is reused here as the index of the current pair.
        For s = 0 To ai.Length - 1
            m = Split(ai(s), "=")
            ' Pieces without "=" are skipped. For a piece with more than one "=", only the text
            ' between the first and second "=" is kept as the value.
            If m.Length < 2 Then Continue For
            ' Keys match regardless of case. When a key appears twice, the later value wins, and
            ' keys not listed here are ignored.
            If UCase(m(0)) = UCase("EngId") Then
                ' EngId, UserId and FromSC are stored exactly as received, without %20 decoding.
                p_EngId = m(1)
            ElseIf UCase(m(0)) = UCase("UserId") Then
                p_UserId = m(1)
            ElseIf UCase(m(0)) = UCase("FromSC") Then
                p_FromSC = m(1)
            ElseIf UCase(m(0)) = UCase("UserName") Then
                p_UserName = ReplaceSpace(m(1))
            ElseIf UCase(m(0)) = UCase("EngagementTypeID") Then
                ' CInt throws on text that is not numeric. Nothing here catches it, so parsing
                ' stops and the fields set from earlier pairs keep their values.
                p_EngagementTypeID = CInt(ReplaceSpace(m(1)))
            ElseIf UCase(m(0)) = UCase("TaxSoftwareID") Then
                p_TaxSoftwareID = CInt(ReplaceSpace(m(1)))
            ElseIf UCase(m(0)) = UCase("TaxYear") Then
                p_TaxYear = CInt(ReplaceSpace(m(1)))
            ElseIf UCase(m(0)) = UCase("IsRDCDisabled") Then
                p_IsRDCDisabled = ReplaceSpace(m(1))
            ElseIf UCase(m(0)) = UCase("WSP") Then
                p_WebServicePath = ReplaceSpace(m(1))
            ElseIf UCase(m(0)) = UCase("Operation") Then
                p_OperationType = ReplaceSpace(m(1))
            ElseIf UCase(m(0)) = UCase("UserDomain") Then
                p_UserDomain = ReplaceSpace(m(1))
            ElseIf UCase(m(0)) = UCase("SPEGUID") Then
                p_GUID = ReplaceSpace(m(1))
            ElseIf UCase(m(0)) = UCase("DomainFullName") Then
                p_DomainFullName = ReplaceSpace(m(1))
            ElseIf UCase(m(0)) = UCase("UserEmail") Then
                p_UserEmail = ReplaceSpace(m(1))
            ElseIf UCase(m(0)) = UCase("OpenMultipleApp") Then
                p_OpenMultipleApp = CInt(ReplaceSpace(m(1)))
            ElseIf UCase(m(0)) = UCase("IsFaxData") Then
                p_IsFaxData = CInt(ReplaceSpace(m(1)))
            ElseIf UCase(m(0)) = UCase("IsReadOnly") Then
                ' CBool accepts True or False in any letter case, and numeric text where 0 gives
                ' False and any other number gives True. Any other text throws.
                p_IsReadOnly = CBool(ReplaceSpace(m(1)))
            End If
        Next

    End Sub
    Private Function ReplaceSpace(ByVal strValue As String) As String
        ' Only %20 is decoded. Other percent escapes and plus signs stay as written.
        Return Replace(strValue, "%20", " ")
    End Function
End Class

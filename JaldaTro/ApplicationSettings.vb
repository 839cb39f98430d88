Imports System.IO
Imports System.IO.IsolatedStorage
Imports System.Security.Cryptography
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Reflection
Imports System.Runtime.Serialization

Imports Telerik.Windows.Controls

''' <summary>
''' Holds application-wide and per-user settings as one lazily created instance that is stored in a
''' single encrypted file under the user's application data folder. GetInstance creates the instance
''' and calls LoadState. LoadState decrypts and binary-deserializes the file into a temporary copy,
''' copies its writable properties onto the instance, and deletes the file if that fails. SaveState
''' reads the other users' entries from the file and deletes the file. It then has each grid setting
''' of the current user save itself, merges the current user with those other entries, and writes
''' the instance back. CurrentUserSetting links UserName to an entry in UserSettings.
''' </summary>
<Serializable()> _
<DataContract(Namespace:="")> _
Public Class ApplicationSettings

    ''' <summary>
    ''' The single instance handed out by GetInstance; Save serializes this object rather than Me.
    ''' </summary>
    Private Shared Self As ApplicationSettings

    Private _SettingsFolder As String = ""
    <DataMember()> _
    Public ReadOnly Property SettingsFolder As String
        Get
            ' A blank or whitespace-only value counts as unset, so the default folder is computed
            ' on first read and cached.
            If Me._SettingsFolder Is Nothing OrElse Me._SettingsFolder.Trim = String.Empty Then
                Me._SettingsFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "GalleVik")
            End If
            Return Me._SettingsFolder
        End Get
    End Property
    Private _PersistID As String = Nothing
    <DataMember()> _
    Public ReadOnly Property PersistID As String
        Get
            ' Reading this property creates the settings folder when needed, so GetSetting, Save,
            ' Reset and SettingsExists never have to check the folder first.
            If Me._PersistID Is Nothing OrElse Me._PersistID.Trim = String.Empty Then
                If Not Directory.Exists(Me.SettingsFolder) Then
                    Directory.CreateDirectory(Me.SettingsFolder)
                End If
                Me._PersistID = Path.Combine(Me.SettingsFolder, "LBSettings.xsd")
            End If
            Return Me._PersistID
        End Get
    End Property

    <DataMember()> _
    Public Property WSType As String = "L" 'L for Local, P for Production, O for Other
    <DataMember()> _
    Public Property UserID As Integer = 0
    <DataMember()> _
    Public Property AccountID As Integer = 0
    <DataMember()> _
    Public Property IsAdminUser As Boolean = False
    <DataMember()> _
    Public Property LoggedInTime As DateTime = Nothing
    <DataMember()> _
    Public Property Authentication As String = Nothing
    <DataMember()> _
    Public Property UserName As String = ""
    <DataMember()> _
    Public Property RememberMe As Boolean = False
    <DataMember()> _
    Public Property LastUploadPath As String = ""
    <DataMember()> _
    Public Property LastBrowsedUploadPath As String = ""
    <DataMember()> _
    Public Property EP As String = ""

    ''' <summary>
    ''' Private, so callers get the instance only through GetInstance.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' The first call loads from disk; if the file is missing or unreadable, the instance keeps its
    ''' default values.
    ''' </summary>
    Public Shared Function GetInstance() As ApplicationSettings
        If Self Is Nothing Then
            Self = New ApplicationSettings()
            Self.LoadState()
        End If

        Return Self
    End Function

    ''' <summary>
    ''' The saved web service type (WSType), which AddInsSupport.GetInstance takes as its url type.
    ''' </summary>
    Public Shared Function LoadWSUrl() As String
        Return GetInstance().WSType
    End Function

    ''' <summary>
    ''' Returns Nothing while UserName is empty, because CurrentUserSetting is then Nothing.
    ''' </summary>
    Public Function AddOrUpdateGridViewSetting(gridName As String, grid As RadGridView) As RadGridViewSetting
        If Not Me.CurrentUserSetting Is Nothing Then
            Return Me.CurrentUserSetting.AddOrUpdateGridViewSetting(gridName, grid)
        Else
            Return Nothing
        End If
    End Function

    Private Sub Reload()

        Try
            Dim copied = Me.GetSetting()

            Dim t = copied.GetType()
            ' Only writable properties are copied, so SettingsFolder, PersistID and
            ' CurrentUserSetting are recomputed from their own getters, while the loaded
            ' UserSettings list replaces the current one.
            Dim properties = t.GetProperties().Where(Function(p) p.CanWrite).Select(Function(p) p)
            For Each prop As PropertyInfo In properties
                'the value will be set on this sub
                prop.SetValue(Me, prop.GetValue(copied, Nothing), Nothing)
            Next prop
            t = Nothing
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Function GetSetting() As ApplicationSettings
        Try
            ' These bytes serve as both key and IV and must match the ones in Save for the file to
            ' decrypt.
            Dim entropy As Byte() = New Byte(7) {&HA1, &HB2, &HC3, &HD4, &HE5, &HF6, &H17, &H28}
            Dim desKey As Byte() = New Byte(7) {&HA1, &HB2, &HC3, &HD4, &HE5, &HF6, &H17, &H28}

            Dim encrypt As New DESCryptoServiceProvider()

            ' Any failure, such as a missing file, wrong bytes or bad data, is caught and the
            ' function falls through to return Nothing. Reload then throws on GetType, which
            ' LoadState handles by deleting the file.
            Using fs As New FileStream(Me.PersistID, FileMode.Open, FileAccess.Read)
                Dim cs As New CryptoStream(fs, encrypt.CreateDecryptor(entropy, desKey), CryptoStreamMode.Read)
                Dim deserializer As New BinaryFormatter()
                Dim data = DirectCast(deserializer.Deserialize(cs), ApplicationSettings)
                Return data
            End Using
        Catch ex As Exception
        End Try
    End Function

    Private _CurrentUserSetting As UserSetting
    <DataMember()> _
    Private _UserSettings As List(Of UserSetting)
    <DataMember()> _
    Public Property UserSettings As List(Of UserSetting)
        Get
            If Me._UserSettings Is Nothing Then
                Me._UserSettings = New List(Of UserSetting)
            End If
            Return Me._UserSettings
        End Get
        Set(value As List(Of UserSetting))
            Me._UserSettings = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the stored entries of every user other than the current one. Returns Nothing when
    ''' there is no current user or the file cannot be read.
    ''' </summary>
    Private Function LoadOtherUserSettings() As IEnumerable(Of UserSetting)
        Try
            If Me._CurrentUserSetting IsNot Nothing Then
                Dim data = Me.GetSetting()
                ' The query is deferred, but it runs over the list already read into memory, so
                ' SaveState can delete the file before enumerating it.
                Dim settings = data.UserSettings.Where(Function(setting) setting.UserName <> Me._CurrentUserSetting.UserName)

                Return settings
            End If
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Errors while deleting, such as a locked file, are ignored.
    ''' </summary>
    Private Sub Reset()
        Try
            File.Delete(Me.PersistID)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Save_xml()
    End Sub
    Private Sub Save()

        Try
            Dim entropy As Byte() = New Byte(7) {&HA1, &HB2, &HC3, &HD4, &HE5, &HF6, &H17, &H28}
            Dim desKey As Byte() = New Byte(7) {&HA1, &HB2, &HC3, &HD4, &HE5, &HF6, &H17, &H28}

            Dim encrypt As New DESCryptoServiceProvider()

            ' FileMode.Create truncates an existing file; FlushFinalBlock writes the last padded
            ' block before the stream is closed.
            Using fs As New FileStream(Me.PersistID, FileMode.Create, FileAccess.Write)
                Dim cs As New CryptoStream(fs, encrypt.CreateEncryptor(entropy, desKey), CryptoStreamMode.Write)
                Dim writer As New BinaryFormatter()
                writer.Serialize(cs, ApplicationSettings.Self)
                cs.FlushFinalBlock()
            End Using
        Catch ex As Exception
        End Try
    End Sub

#Region "ISettingsState"

    ''' <summary>
    ''' After a failed load the file is removed so the next save starts fresh; either way, each grid
    ''' setting of the current user then restores itself.
    ''' </summary>
    Public Overridable Sub LoadState()
        Try
            Me.Reload()
        Catch ex As Exception
            Me.Reset()
        End Try

        If Not Me.CurrentUserSetting Is Nothing Then
            For Each setting As RadGridViewSetting In Me.CurrentUserSetting.RadGridViewSettings
                setting.LoadState(Nothing)
            Next setting
        End If
    End Sub

    Public Overridable Sub ResetState()
        Me.Reset()
    End Sub

    Public Overridable Sub SaveState()
        ' This has to run before Reset, because Reset deletes the file these entries are read
        ' from.
        Dim otherSetting = Me.LoadOtherUserSettings()

        Me.Reset()

        If Not Me.CurrentUserSetting Is Nothing Then
            Dim setting = Me._CurrentUserSetting
            For Each gridSetting As RadGridViewSetting In Me._CurrentUserSetting.RadGridViewSettings
                gridSetting.SaveState()
            Next gridSetting

            ' When other entries were read, the list is rebuilt as the others followed by the
            ' current user. For example, a file holding A and B with B current yields A, B. If
            ' nothing was read, the in-memory list is saved unchanged.
            If Not otherSetting Is Nothing Then
                Me.UserSettings.Clear()
                Me.UserSettings.AddRange(otherSetting.ToArray())
                Me.UserSettings.Add(setting)

                Me._CurrentUserSetting = setting
            End If
        End If

        Me.Save()
    End Sub

    Public Function SettingsExists() As Boolean
        Return File.Exists(Me.PersistID)
    End Function

#End Region

    <DataMember()> _
    Public ReadOnly Property CurrentUserSetting As UserSetting
        Get
            ' Each read searches UserSettings again by UserName, so changing UserName switches to
            ' another entry. An unknown name gets a new entry appended.
            If Not Me.UserName = "" Then
                Me._CurrentUserSetting = (From u As UserSetting In Me.UserSettings Where u.UserName = Me.UserName Select u).FirstOrDefault()
                If Me._CurrentUserSetting Is Nothing Then
                    Me._CurrentUserSetting = New UserSetting(Me.UserName)
                    Me.UserSettings.Add(Me._CurrentUserSetting)
                End If
                Return Me._CurrentUserSetting
            End If
            Return Nothing
        End Get
    End Property

End Class

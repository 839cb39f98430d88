''' <summary>
''' One file added to a loan application, sent as BinaryFormatter bytes with its chunks by
''' AddInsSupport.UploadFilesOnServer and UpdateFilesDetails.
''' </summary>
<Serializable()>
Public Class FileDetails

    ''' <summary>
    ''' Only the constructor sets these, and no property reads them back. They are still written by
    ''' BinaryFormatter.
    ''' </summary>
    Private _FileSize As Long
    Private _CreatedOn As DateTime
    Private _IsActive As Boolean

    Public Property ApplicationID As Integer
    Public Property FileName As String
    Public Property FileType As String
    Public Property FileLocalPath As String
    Public Property NoOfPages As Integer
    Public Property IsConverted As Boolean
    ''' <summary>
    ''' The list is created with each instance, so Pages starts empty rather than Nothing. The
    ''' constructor leaves NoOfPages at 0 and IsConverted False.
    ''' </summary>
    Public Property Pages As New List(Of Page)

    Sub New(ByVal intApplicationID As Integer, ByVal strFileName As String, ByVal strFileType As String, ByVal lngFileSize As Long, _
            ByVal strFileLocalPath As String, ByVal dtCreatedOn As DateTime, ByVal blnIsActive As Boolean)
        ApplicationID = intApplicationID
        FileName = strFileName
        FileType = strFileType
        _FileSize = lngFileSize
        FileLocalPath = strFileLocalPath
        _CreatedOn = dtCreatedOn
        _IsActive = blnIsActive
    End Sub

End Class

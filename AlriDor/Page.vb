''' <summary>
''' One page image of an uploaded file, sent as BinaryFormatter bytes with the image's chunks by
''' AddInsSupport.UploadPageOnServer and Upload108DpiPage.
''' </summary>
<Serializable()>
Public Class Page

    ''' <summary>
    ''' Only the constructor sets these, and nothing in the class reads them. BinaryFormatter still
    ''' writes them with the page.
    ''' </summary>
    Private _IsActive As Boolean
    Private _IsPageDeleted As Boolean

    Public Property ApplicationID As Integer
    Public Property PageName As String
    Public Property FileName As String
    Public Property LocalPagePath As String
    Public Property IsUploaded As Boolean
    ''' <summary>
    ''' The constructor sets none of the size or DPI properties, so they stay 0 until they are
    ''' assigned.
    ''' </summary>
    Public Property PageWidth300dpi As Integer
    Public Property PageHeight300dpi As Integer
    Public Property Page300XDPI As Double
    Public Property Page300YDPI As Double
    Public Property PageWidth108dpi As Integer
    Public Property PageHeight108dpi As Integer

    ''' <summary>
    ''' blnIsActive comes before the file name and blnIsPageDeleted comes last. Positional callers
    ''' must keep the two Booleans in this order.
    ''' </summary>
    Sub New(ByVal intApplicationID As Integer, ByVal strPageName As String, ByVal blnIsActive As Boolean, ByVal strFileName As String, _
            ByVal strLocalPagePath As String, ByVal blnIsPageDeleted As Boolean)
        ApplicationID = intApplicationID
        PageName = strPageName
        _IsActive = blnIsActive
        FileName = strFileName
        LocalPagePath = strLocalPagePath
        _IsPageDeleted = blnIsPageDeleted
    End Sub

End Class

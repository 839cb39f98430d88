''' <summary>
''' Loads an image file and counts its frames along the first frame dimension, which for a multipage
''' TIFF is the page count. The constructor loads the image and then calls GetPageNumber, which
''' caches the count that PageCount returns.
''' </summary>
Public Class TiffImage
    Dim _FilePath As String
    Dim _FileName As String
    Dim _PageNumber As Integer
    Dim _Image As Image

    Public ReadOnly Property Image As Image
        Get
            Return _Image
        End Get
    End Property

    Sub New(ByVal filePath As String)
        _FilePath = filePath
        _Image = Image.FromFile(filePath)
        GetPageNumber()
    End Sub

    Public ReadOnly Property PageCount As Integer
        Get
            Return _PageNumber
        End Get
    End Property
    Public Function GetPageNumber()
        Dim objGuid As Guid = _Image.FrameDimensionsList(0)
        Dim objDimension As New System.Drawing.Imaging.FrameDimension(objGuid)
        _PageNumber = _Image.GetFrameCount(objDimension)
        Return _PageNumber
    End Function

End Class

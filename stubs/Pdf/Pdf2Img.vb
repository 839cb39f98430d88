' Stand-in for Pdftools.Pdf2Img (outside code, a PDF renderer that can't be had): opens a PDF, tells its page count,
' and writes one blank (white) image per rendered page at the size and DPI asked for.
Imports System.Drawing.Imaging
Imports System.IO

Namespace Pdftools.Pdf2Img

    Public Enum [Error]
        Success
        FileOpen
        FileCreate
        FileSeek
        FileLoadHeader
        FileLoadEOF
        FileLoadXRef
        FileLoadTrailer
        FileLoadRoot
        FileLoadCorrupted
        FileLoadPassword
        FileLoadUnknown
    End Enum

    ' The rendering settings: the blank pages are drawn alike whatever they are.
    Public Enum ColorSpace
        Rgb
        Grayscale
    End Enum

    Public Enum Compression
        Auto
    End Enum

    Public Enum Dithering
        None
        FloydSteinberg
    End Enum

    Public Enum RenderingMode
        Normal
        Magic
    End Enum

    Public Enum RotateMode
        None
        ByDocument
    End Enum

    <Flags()>
    Public Enum RendererOption
        None = 0
        AutoRotate = 2
    End Enum

    Public Class Converter

        Private _pages As PdfPages
        Private _error As [Error] = [Error].Success
        Private _imagePath As String
        Private _image As Bitmap
        Private _bitmapSize As Size

        Public Property DPI As Single = 150
        Public Property BitsPerPixel As Integer = 24
        Public Property ColorSpace As ColorSpace
        Public Property Compression As Compression
        Public Property Dithering As Dithering
        Public Property RotateMode As RotateMode
        Public Property RenderingMode As RenderingMode
        Public Property Options As Integer
        Public Property FillOrder As Integer
        Public Property FilterRatio As Integer

        Public ReadOnly Property ErrorCode As [Error]
            Get
                Return _error
            End Get
        End Property

        Public ReadOnly Property PageCount As Integer
            Get
                Return If(_pages Is Nothing, 0, _pages.Sizes.Count)
            End Get
        End Property

        ''' <summary>Opens a PDF; False where it can't be read (FileOpen), has no PDF header (FileLoadHeader) or no end-of-file mark (FileLoadEOF).</summary>
        Public Function Open(ByVal fileName As String, ByVal password As String) As Boolean
            _pages = Nothing
            Try
                _error = PdfPages.Check(fileName)
                If _error <> [Error].Success Then Return False
                _pages = New PdfPages(fileName)
                Return True
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                _error = [Error].FileOpen
                Return False
            End Try
        End Function

        Public Sub Close()
            CloseImage()
            _pages = Nothing
        End Sub

        ''' <summary>The pixel size of the next image; 0 takes the page's size at the DPI.</summary>
        Public Sub SetBitmapDimensions(ByVal width As Integer, ByVal height As Integer)
            _bitmapSize = New Size(width, height)
        End Sub

        ''' <summary>Starts the image file that RenderPage fills and CloseImage writes.</summary>
        Public Function CreateImage(ByVal fileName As String) As Boolean
            If _pages Is Nothing Then
                _error = [Error].FileOpen
                Return False
            End If
            Dim folder As String = Path.GetDirectoryName(Path.GetFullPath(fileName))
            If Not Directory.Exists(folder) Then
                _error = [Error].FileCreate
                Return False
            End If
            _imagePath = fileName
            Return True
        End Function

        ''' <summary>Renders page pageNo (from 1) as a white page: the stand-in draws no content.</summary>
        Public Function RenderPage(ByVal pageNo As Integer) As Boolean
            If _pages Is Nothing OrElse _imagePath Is Nothing Then
                _error = [Error].FileOpen
                Return False
            End If
            If pageNo < 1 OrElse pageNo > _pages.Sizes.Count Then Throw New ArgumentOutOfRangeException("pageNo", pageNo, "The document has " & _pages.Sizes.Count & " pages.")
            Dim page As SizeF = _pages.Sizes(pageNo - 1)
            Dim width As Integer = If(_bitmapSize.Width > 0, _bitmapSize.Width, CInt(page.Width / 72 * DPI))
            Dim height As Integer = If(_bitmapSize.Height > 0, _bitmapSize.Height, CInt(page.Height / 72 * DPI))
            If _image IsNot Nothing Then _image.Dispose()
            _image = New Bitmap(Math.Max(1, width), Math.Max(1, height), PixelFormat.Format24bppRgb)
            _image.SetResolution(DPI, DPI)
            Using g As Graphics = Graphics.FromImage(_image)
                g.Clear(Color.White)
            End Using
            Return True
        End Function

        ''' <summary>Writes the rendered page to the file named in CreateImage, in the format its extension names.</summary>
        Public Function CloseImage() As Boolean
            If _image Is Nothing Then
                _imagePath = Nothing
                Return False
            End If
            Try
                _image.Save(_imagePath, FormatOf(_imagePath))
                Return True
            Finally
                _image.Dispose()
                _image = Nothing
                _imagePath = Nothing
            End Try
        End Function

        Private Shared Function FormatOf(ByVal fileName As String) As ImageFormat
            Select Case Path.GetExtension(fileName).ToLowerInvariant()
                Case ".tif", ".tiff"
                    Return ImageFormat.Tiff
                Case ".jpg", ".jpeg"
                    Return ImageFormat.Jpeg
                Case ".bmp"
                    Return ImageFormat.Bmp
                Case Else
                    Return ImageFormat.Png
            End Select
        End Function

    End Class

End Namespace

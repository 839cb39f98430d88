' Stand-in for O2S PDF4NET (outside code): a PDF file's pages and their sizes in points, read from the file.
Namespace O2S.Components.PDF4NET.PDFFile

    Public Class PDFImportedPage

        Private ReadOnly _size As SizeF

        Friend Sub New(ByVal size As SizeF)
            _size = size
        End Sub

        Public ReadOnly Property Width As Double
            Get
                Return _size.Width
            End Get
        End Property

        Public ReadOnly Property Height As Double
            Get
                Return _size.Height
            End Get
        End Property

    End Class

    Public Class PDFFile
        Implements IDisposable

        Private _pages As PdfPages

        Private Sub New(ByVal pages As PdfPages)
            _pages = pages
        End Sub

        ''' <summary>The product's serial number; the stand-in checks none.</summary>
        Public Shared Property SerialNumber As String

        Public Shared Function FromFile(ByVal fileName As String) As PDFFile
            Return New PDFFile(New PdfPages(fileName))
        End Function

        ''' <summary>Page pageIndex, counted from 0.</summary>
        Public Function ExtractPage(ByVal pageIndex As Integer) As PDFImportedPage
            Return New PDFImportedPage(_pages.Sizes(pageIndex))
        End Function

        Public Sub Close()
            _pages = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

    End Class

End Namespace

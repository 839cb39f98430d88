' Part of the stand-ins for Pdftools.Pdf2Img and O2S PDF4NET (outside code): reads the pages of a PDF file, their
' number and their sizes in points, from the file's page objects. Nothing is rendered.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Globalization

Friend Class PdfPages

    ' A page object's dictionary: "/Type /Page" (not /Pages) up to the end of its object.
    Private Shared ReadOnly PageObject As New Regex("/Type\s*/Page(?![A-Za-z]).*?endobj", RegexOptions.Singleline)
    Private Shared ReadOnly MediaBox As New Regex("/MediaBox\s*\[\s*([-\d.]+)\s+([-\d.]+)\s+([-\d.]+)\s+([-\d.]+)\s*\]")
    Private Shared ReadOnly PageCount As New Regex("/Type\s*/Pages\b.*?/Count\s+(\d+)|/Count\s+(\d+).*?/Type\s*/Pages\b", RegexOptions.Singleline)
    ' US Letter, where a page names no size of its own.
    Private Shared ReadOnly Letter As New SizeF(612, 792)

    Public ReadOnly Sizes As New List(Of SizeF)

    ''' <summary>Whether the file has a PDF's header and end-of-file mark.</summary>
    Public Shared Function Check(ByVal path As String) As Pdftools.Pdf2Img.Error
        Dim text As String = Read(path)
        If Not text.StartsWith("%PDF-") Then Return Pdftools.Pdf2Img.Error.FileLoadHeader
        If text.LastIndexOf("%%EOF") < 0 Then Return Pdftools.Pdf2Img.Error.FileLoadEOF
        Return Pdftools.Pdf2Img.Error.Success
    End Function

    Private Shared Function Read(ByVal path As String) As String
        Return Encoding.GetEncoding(28591).GetString(File.ReadAllBytes(path))
    End Function

    ''' <summary>Reads the file; throws where it is missing or is not a PDF.</summary>
    Public Sub New(ByVal path As String)
        Dim text As String = Read(path)
        If Not text.StartsWith("%PDF-") Then Throw New InvalidDataException(path & " is not a PDF file.")
        Dim fallback As SizeF = ReadSize(text, Letter)
        For Each page As Match In PageObject.Matches(text)
            Sizes.Add(ReadSize(page.Value, fallback))
        Next
        If Sizes.Count = 0 Then
            ' Page objects packed in compressed object streams: the page tree's root still gives the count.
            Dim count As Integer = 0
            For Each m As Match In PageCount.Matches(text)
                count = Math.Max(count, Integer.Parse(If(m.Groups(1).Success, m.Groups(1).Value, m.Groups(2).Value)))
            Next
            For i As Integer = 1 To count
                Sizes.Add(fallback)
            Next
        End If
    End Sub

    Private Shared Function ReadSize(ByVal text As String, ByVal fallback As SizeF) As SizeF
        Dim m As Match = MediaBox.Match(text)
        If Not m.Success Then Return fallback
        Dim box(3) As Single
        For i As Integer = 0 To 3
            box(i) = Single.Parse(m.Groups(i + 1).Value, CultureInfo.InvariantCulture)
        Next
        Return New SizeF(Math.Abs(box(2) - box(0)), Math.Abs(box(3) - box(1)))
    End Function

End Class

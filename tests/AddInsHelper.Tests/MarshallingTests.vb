Imports System.IO
Imports Add_Ins_Helper
Imports AlriDor
Imports Xunit

Public Class MarshallingTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for each fact, so every test gets its own
    ''' Marshalling and none shares state with another.
    ''' </summary>
    Private ReadOnly marshalling As New Marshalling

    <Fact>
    Public Sub AuthenticationSurvivesPackAndUnpack()
        Dim sent As New Authentication With {.IsAuthenticatedUser = True, .UserID = 12, .AccountID = 3,
                                             .UserType = UserType.Admin, .EmailDomain = "example.test"}

        ' Authentication has its own pack and unpack pair rather than the generic one, and every
        ' field set above must come back unchanged.
        Dim got = marshalling.UnPackAuthentication_ByteArray(marshalling.PackAuthentication_ByteArray(sent))

        Assert.True(got.IsAuthenticatedUser)
        Assert.Equal(12, got.UserID)
        Assert.Equal(3, got.AccountID)
        Assert.Equal(UserType.Admin, got.UserType)
        Assert.Equal("example.test", got.EmailDomain)
    End Sub

    <Fact>
    Public Sub LoanApplicationWithItsFilesAndPagesSurvivesPackAndUnpack()
        Dim file As New FileDetails(5, "w2.pdf", "pdf", 100, "/tmp/w2.pdf", DateTime.Now, True)
        file.Pages.Add(New Page(5, "Page_0001.png", True, "w2.pdf", "/tmp/Page_0001.png", True))
        Dim sent As New LoanApplication With {.ApplicationID = 5, .LoanID = "L-1"}
        sent.Files.Add(file)

        ' The generic unpacker returns the type it is asked for, and the check reaches two levels
        ' down, through Files and then Pages, not only the top-level fields.
        Dim got = marshalling.UnPack_ByteArray(Of LoanApplication)(marshalling.Pack_ByteArray(sent))

        Assert.Equal("L-1", got.LoanID)
        Assert.Equal("w2.pdf", got.Files.Single().FileName)
        Assert.Equal("/tmp/Page_0001.png", got.Files.Single().Pages.Single().LocalPagePath)
    End Sub

    <Fact>
    Public Sub PopulationDataWithItsRepeatablesAndFormulasSurvivesPackAndUnpack()
        Dim sent As New LBExcelPopulationData
        ' Repeatables and formulas are keyed by integer IDs, and the field points at them by those
        ' keys: group 1 and formula 2.
        sent.RepeatbleList.Add(1, New LBRepeatable With {.RepeatableRangeName = "Wages"})
        sent.FormulaList.Add(2, New LBFormula With {.Formula = "=SUM(B2:B3)"})
        sent.Add(New LBField With {.RepeatableGroupID = 1, .FormulaID = New ArrayList From {2}})

        Dim got = marshalling.UnPack_ByteArray(Of LBExcelPopulationData)(marshalling.Pack_ByteArray(sent))

        Assert.Equal("Wages", got.RepeatbleList(1).RepeatableRangeName)
        Assert.Equal("=SUM(B2:B3)", got.FormulaList(2).Formula)
        ' The sent formula's FormulaFields is never filled here, yet the unpacked one must hold
        ' exactly one entry.
        Assert.Single(got.FormulaList(2).FormulaFields)
    End Sub

    <Fact>
    Public Sub AnUnpackedMessageHoldingATypeNoMessageCarriesIsRefused()
        ' Packing a DirectoryInfo is not refused; only unpacking it is.
        Dim bytes = marshalling.Pack_ByteArray(New DirectoryInfo(Path.GetTempPath()))

        ' Both unpackers refuse with SerializationException, the generic one even when asked only
        ' for Object.
        Assert.Throws(Of Runtime.Serialization.SerializationException)(Function() marshalling.UnPack_ByteArray(Of Object)(bytes))
        Assert.Throws(Of Runtime.Serialization.SerializationException)(Function() marshalling.UnPackAuthentication_ByteArray(bytes))
    End Sub

    <Fact>
    Public Sub ChunksAsUploadedRebuildTheFile()
        ' The uploads size each chunk array one byte longer than its data (New Byte(len) {}), and
        ' ConvertBytesToFile leaves that last byte out.
        Dim data As Byte() = {1, 2, 3, 4, 5, 6, 7}
        ' VB array bounds are upper indexes, so first has 5 bytes for 4 of data, and rest has 4
        ' bytes for 3 of data. Together that is 4 + 3 = 7 bytes, exactly the data.
        Dim first(4) As Byte
        Array.Copy(data, 0, first, 0, 4)
        Dim rest(3) As Byte
        Array.Copy(data, 4, rest, 0, 3)
        Dim path = System.IO.Path.GetTempFileName()
        Try
            ' True marks the first chunk and False each chunk after it, as the uploads pass
            ' intOffset = 0.
            Assert.True(marshalling.ConvertBytesToFile(first, path, True))
            Assert.True(marshalling.ConvertBytesToFile(rest, path, False))
            Assert.Equal(data, File.ReadAllBytes(path))

            ' The temp path is a file, so a path under it cannot be written. The method reports
            ' this by returning False rather than by throwing.
            Assert.False(marshalling.ConvertBytesToFile(first, System.IO.Path.Combine(path, "x"), True))
        Finally
            ' GetTempFileName creates the file on disk, so it is deleted even when an assertion
            ' fails.
            File.Delete(path)
        End Try
    End Sub

End Class

Imports System.IO
Imports System.IO.Compression
Imports PVPLibrary
Imports Xunit

''' <summary>
''' The engagement travels to and from the services compressed (DORLEVIKMarshalling
''' CompressEngagement / DecompressEngagement).
''' </summary>
Public Class MarshallingTests

    ''' <summary>
    ''' The round trip goes through both CompressEngagement and DecompressEngagement on one
    ''' DORLEVIKMarshalling instance, so it checks that the two methods agree on the format, not the
    ''' bytes of any one service call.
    ''' </summary>
    <Fact>
    Public Sub CompressedEngagementComesBackWithItsPagesReferencesAndDocuments()
        Dim objEng As New Engagement(42)
        objEng.AddDocumentInfo(New DocumentInfo("W2 O'Neil.pdf"))
        ' The array gets a single slot before the page is added, and the assertions after
        ' decompression read the page and its reference at index 1, not 0.
        ReDim objEng.arrRENVIVANPage(0)
        Dim objPage As New RENVIVANPage(7, 3, "Page 1", 1, 1, 850, 1100, RENVIVANPage.RotationEnum.NoRotation, 200, "TIF", 0, _
                                        RENVIVANPage.PageStatusEnum.ModfiedForDataEntry, 0, 0, 0, 0)
        objEng.AddRENVIVANPage(objPage)
        Dim objRef As New RENVIVANReference(11, 7, 5, 10, 20, 110, 40, "1,234", "1234", 1, 2, 3, 0, "N", "", "N", _
            RENVIVANReference.DataTypeEnum.Amount, "N", "", "P", "FAX.W2.001", 1, "0001", _
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", _
            "", 0, "", 0, 0, 14, False)
        objRef.Operation = RENVIVANReference.OperationEnum.SystemUpdate
        objPage.AddRENVIVANReference(objRef)

        Dim objMarshal As New EvriFen.DORLEVIKMarshalling
        Dim arrData() As Byte = objMarshal.CompressEngagement(objEng)
        Dim objBack As Engagement = objMarshal.DecompressEngagement(arrData)

        Assert.Equal(42, objBack.ID)
        Assert.Equal("W2 O'Neil.pdf", objBack.arrDocumentInfo(1).FileName)
        Assert.Equal(RENVIVANPage.PageStatusEnum.ModfiedForDataEntry, objBack.arrRENVIVANPage(1).Status)
        Dim objRefBack As RENVIVANReference = objBack.arrRENVIVANPage(1).arrRENVIVANReference(1)
        Assert.Equal("1234", objRefBack.VerifiedValue)
        Assert.Equal(RENVIVANReference.OperationEnum.SystemUpdate, objRefBack.Operation)
        ' RefType is never set in this test, yet the test expects HighLight to come back after the
        ' round trip.
        Assert.Equal(RENVIVANReference.ReferenceTypeEnum.HighLight, objRefBack.RefType)
        ' The payload is gzip: it starts with the gzip magic bytes.
        Assert.Equal(&H1F, CInt(arrData(0)))
        Assert.Equal(&H8B, CInt(arrData(1)))
    End Sub

    <Fact>
    Public Sub EmptyPayloadGivesAnEmptyEngagement()
        ' Disposing the GZipStream writes a gzip stream with no content and closes memStream, but
        ' ToArray still works on a closed MemoryStream. The result is a valid payload that holds
        ' nothing, and it must give an Engagement with ID 0 and no page array rather than fail.
        Dim memStream As New MemoryStream()
        Using gz As New GZipStream(memStream, CompressionMode.Compress)
        End Using
        Dim objBack As Engagement = New EvriFen.DORLEVIKMarshalling().DecompressEngagement(memStream.ToArray())
        Assert.Equal(0, objBack.ID)
        Assert.Null(objBack.arrRENVIVANPage)
    End Sub

    <Fact>
    Public Sub DataThatIsNotGzipIsRefused()
        ' These four bytes lack the gzip magic bytes that the first test checks for. ThrowsAny
        ' passes for any exception type, so the test does not fix which exception is raised.
        Assert.ThrowsAny(Of Exception)(Function() New EvriFen.DORLEVIKMarshalling().DecompressEngagement(New Byte() {1, 2, 3, 4}))
    End Sub

    <Fact>
    Public Sub AReceivedMessageHoldingATypeNoMessageCarriesIsRefusedBeforeItIsBuilt()
        Dim objMarshal As New EvriFen.DORLEVIKMarshalling
        ' Packing a DirectoryInfo into the ArrayList succeeds. Only the unpacking side must reject
        ' it, and it must raise SerializationException exactly.
        Dim arrData() As Byte = objMarshal.PackByte_ArrayList(New ArrayList From {New DirectoryInfo(Path.GetTempPath())})

        Assert.Throws(Of Runtime.Serialization.SerializationException)(Function() objMarshal.UnpackByte_Dataset(arrData))
    End Sub

End Class

Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports PVPLibrary
Imports System.Drawing
Imports System.IO.Compression
''' <summary>
''' Pairs of methods turn objects into BinaryFormatter bytes and back. Each Pack method serializes
''' with no binder. Each Unpack or Decompress method deserializes through MessageTypesBinder, so
''' bytes can only come back as types that binder accepts. The Compress methods add a gzip layer, so
''' their output must be read by the matching Decompress method and not by an Unpack method.
''' </summary>
Public Class DORLEVIKMarshalling

    ''' <summary>
    ''' To UnpackByte Engagement
    ''' </summary>
    Friend Function UnpackByte_Engagement(ByVal bytearray() As Byte) As Engagement
        Dim objengagement As Engagement
        ' Each Unpack method copies the incoming array into a new MemoryStream. A Nothing array
        ' fails on bytearray.Length before anything is read.
        Dim memStream As New IO.MemoryStream()
        Dim FmtStream As New BinaryFormatter() With {.Binder = New MessageTypesBinder()}
        memStream.Write(bytearray, 0, bytearray.Length)
        ' Write leaves the position at the end of the data, so without this rewind Deserialize
        ' would start at the end and find nothing to read.
        memStream.Seek(0, SeekOrigin.Begin)
        ' The binder rejects disallowed types while the graph is being built. DirectCast then
        ' throws InvalidCastException if the root object is an allowed type other than Engagement.
        objengagement = DirectCast(FmtStream.Deserialize(memStream), PVPLibrary.Engagement)
        UnpackByte_Engagement = objengagement
        memStream.Flush()
    End Function

    ''' <summary>
    ''' To pack wsreturn as bytearray
    ''' </summary>
    Public Function PackWSReturn_ByteArray(ByVal WsRet As WSReturn) As Byte()
        Dim mStream As New IO.MemoryStream()
        Dim FmtStream As New BinaryFormatter()
        Dim dataByteArray() As Byte
        ' Serializing needs no binder; every object in the graph must be serializable, or
        ' Serialize throws.
        FmtStream.Serialize(mStream, WsRet)
        ReDim dataByteArray(mStream.Length)
        ' ToArray returns a new array of exactly the bytes written, and it replaces the array from
        ' ReDim, so the result length always equals the serialized length.
        dataByteArray = mStream.ToArray()
        PackWSReturn_ByteArray = dataByteArray
        mStream.Flush()
    End Function

    ''' <summary>
    ''' To Unpack WSReturn ByteArray
    ''' </summary>
    Friend Function UnpackByte_WSReturn(ByVal bytearray As Byte()) As WSReturn
        ' Any failure in the copy, the binder or the cast reaches the caller as the same exception
        ' object.
        Try
            Dim memStream As New IO.MemoryStream()
            Dim FmtStream As New BinaryFormatter() With {.Binder = New MessageTypesBinder()}
            ' This instance is only a placeholder, replaced by the deserialized object two lines
            ' below.
            Dim dswsreturn As New WSReturn

            memStream.Write(bytearray, 0, bytearray.Length)
            memStream.Seek(0, SeekOrigin.Begin)
            dswsreturn = DirectCast(FmtStream.Deserialize(memStream), PVPLibrary.WSReturn)
            UnpackByte_WSReturn = dswsreturn
            memStream.Flush()
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' To Pack DataSet as Bytearray
    ''' </summary>
    Public Function PackDataSet_ByteArray(ByVal ds As DataSet) As Byte()
        Dim mStream As New IO.MemoryStream()
        Dim FmtStream As New BinaryFormatter()
        Dim dataByteArray() As Byte
        FmtStream.Serialize(mStream, ds)
        ReDim dataByteArray(mStream.Length)
        dataByteArray = mStream.ToArray()
        PackDataSet_ByteArray = dataByteArray
        mStream.Flush()
    End Function

    ''' <summary>
    ''' To Unpack bytearray to DataSet
    ''' </summary>
    Public Function UnpackByte_Dataset(ByVal bytearray() As Byte) As DataSet
        Dim DsdataSet As DataSet
        Dim memStream As New IO.MemoryStream()
        ' DataSet and DataTable are on the binder's name list, so a packed DataSet passes the type
        ' check.
        Dim FmtStream As New BinaryFormatter() With {.Binder = New MessageTypesBinder()}
        memStream.Write(bytearray, 0, bytearray.Length)
        memStream.Seek(0, SeekOrigin.Begin)
        DsdataSet = DirectCast(FmtStream.Deserialize(memStream), DataSet)
        UnpackByte_Dataset = DsdataSet
        memStream.Flush()
    End Function

    ''' <summary>
    ''' To Pack Engagement as Bytearray
    ''' </summary>
    Public Function PackEnagement_ByteArray(ByVal eng As Engagement) As Byte()
        Dim mStream As New IO.MemoryStream()
        Dim FmtStream As New BinaryFormatter()
        Dim dataByteArray() As Byte

        FmtStream.Serialize(mStream, eng)
        ReDim dataByteArray(mStream.Length)
        dataByteArray = mStream.ToArray()
        PackEnagement_ByteArray = dataByteArray
        mStream.Flush()
    End Function

    ''' <summary>
    ''' To pack Document object as bytearray
    ''' </summary>
    Public Function packByte_EngagementDocInfo(ByVal objdoc As DocumentInfo) As Byte()
        Dim mStream As New IO.MemoryStream()
        Dim FmtStream As New BinaryFormatter()
        Dim dataByteArray() As Byte

        FmtStream.Serialize(mStream, objdoc)
        ReDim dataByteArray(mStream.Length)
        dataByteArray = mStream.ToArray()
        packByte_EngagementDocInfo = dataByteArray
        mStream.Flush()
    End Function

    ''' <summary>
    ''' To unpack bytearray as document info
    ''' </summary>
    Friend Function UnpackByte_EngagementDocInfo(ByVal bytearray() As Byte) As DocumentInfo
        Dim memStream As New IO.MemoryStream()
        Dim FmtStream As New BinaryFormatter() With {.Binder = New MessageTypesBinder()}
        Dim objdocinfo As DocumentInfo

        memStream.Write(bytearray, 0, bytearray.Length)
        memStream.Seek(0, SeekOrigin.Begin)

        objdocinfo = DirectCast(FmtStream.Deserialize(memStream), PVPLibrary.DocumentInfo)

        UnpackByte_EngagementDocInfo = objdocinfo
        memStream.Flush()
    End Function

    ''' <summary>
    ''' To Pack Image as bytearray
    ''' </summary>
    Public Function PackImage_ByteArray(ByVal img As Image) As Byte()
        Dim mStream As New IO.MemoryStream()
        Dim FmtStream As New BinaryFormatter()
        Dim dataByteArray() As Byte
        ' Only System.Drawing.Bitmap is on the binder's name list, so an Image of another subtype
        ' packs here but fails in UnpackByte_Image.
        FmtStream.Serialize(mStream, img)
        ReDim dataByteArray(mStream.Length)
        dataByteArray = mStream.ToArray()
        PackImage_ByteArray = dataByteArray
        mStream.Flush()
    End Function

    ''' <summary>
    ''' To unpack Byte_Image
    ''' </summary>
    Public Function UnpackByte_Image(ByVal bytearray() As Byte) As Image
        Dim ImgObj As Image
        Dim memStream As New IO.MemoryStream()
        Dim FmtStream As New BinaryFormatter() With {.Binder = New MessageTypesBinder()}

        memStream.Write(bytearray, 0, bytearray.Length)
        memStream.Seek(0, SeekOrigin.Begin)
        ImgObj = DirectCast(FmtStream.Deserialize(memStream), Image)
        UnpackByte_Image = ImgObj
        memStream.Flush()
    End Function

    ''' <summary>
    ''' Function to Convert Class1040Scanchecker to ByteArray
    ''' </summary>
    Public Function PackByte_Checker(ByVal objChecker As Class1040ScanChecker) As Byte()
        Dim memStream As New IO.MemoryStream()
        Dim formatter As New BinaryFormatter()
        formatter.Serialize(memStream, objChecker)
        ' As in the other Pack methods, this sized array is replaced by ToArray on the next line.
        Dim dataByteArray(memStream.Length) As Byte
        dataByteArray = memStream.ToArray()
        PackByte_Checker = dataByteArray
        memStream.Flush()
    End Function

    ''' <summary>
    ''' Function to Unpack Byte Array Checker
    ''' </summary>
    Public Function UnpackByte_Checker(ByVal bytearray() As Byte) As Class1040ScanChecker
        Dim memStream As New IO.MemoryStream()
        Dim FmtStream As New BinaryFormatter() With {.Binder = New MessageTypesBinder()}
        Dim objchecker As Class1040ScanChecker

        memStream.Write(bytearray, 0, bytearray.Length)
        memStream.Seek(0, SeekOrigin.Begin)
        objchecker = DirectCast(FmtStream.Deserialize(memStream), PVPLibrary.Class1040ScanChecker)

        UnpackByte_Checker = objchecker
        memStream.Flush()
    End Function

    ''' <summary>
    ''' Function to Convert EngInfo to ByteArray
    ''' </summary>
    Public Function PackEng_ByteArray(ByVal objEngInfo As ImageManagerClass.EngInfo) As Byte()
        Dim mStream As New IO.MemoryStream()
        Dim FmtStream As New BinaryFormatter()
        Dim dataByteArray() As Byte
        FmtStream.Serialize(mStream, objEngInfo)
        ReDim dataByteArray(mStream.Length)
        dataByteArray = mStream.ToArray()
        PackEng_ByteArray = dataByteArray
        mStream.Flush()
    End Function

    ''' <summary>
    ''' Function To Unpack Eng
    ''' </summary>
    Public Function UnpackEngByte(ByVal bytearray() As Byte) As ImageManagerClass.EngInfo
        Dim memStream As New IO.MemoryStream()
        Dim FmtStream As New BinaryFormatter() With {.Binder = New MessageTypesBinder()}
        Dim objEngInfo As ImageManagerClass.EngInfo
        memStream.Write(bytearray, 0, bytearray.Length)
        memStream.Seek(0, SeekOrigin.Begin)
        ' EngInfo's assembly is one of the three whose types the binder accepts wholesale.
        objEngInfo = DirectCast(FmtStream.Deserialize(memStream), ImageManagerClass.EngInfo)
        UnpackEngByte = objEngInfo
        memStream.Flush()
    End Function


    ''' <summary>
    ''' Function to Convert Domain Info to ByteArray
    ''' </summary>
    Public Function PackDomainInfo_ByteArray(ByVal objDomainInfo As ImageManagerClass.Domaininfo) As Byte()
        Dim mStream As New IO.MemoryStream()
        Dim FmtStream As New BinaryFormatter()
        Dim dataByteArray() As Byte
        FmtStream.Serialize(mStream, objDomainInfo)
        ReDim dataByteArray(mStream.Length)
        dataByteArray = mStream.ToArray()
        PackDomainInfo_ByteArray = dataByteArray
        mStream.Flush()
    End Function


    ''' <summary>
    ''' Function To Unpack DomainInfo 
    ''' </summary>
    Public Function UnPackDomainInfoByte(ByVal bytearray() As Byte) As ImageManagerClass.Domaininfo
        Dim memStream As New IO.MemoryStream()
        Dim FmtStream As New BinaryFormatter() With {.Binder = New MessageTypesBinder()}
        Dim objDomain As ImageManagerClass.Domaininfo
        memStream.Write(bytearray, 0, bytearray.Length)
        memStream.Seek(0, SeekOrigin.Begin)
        objDomain = DirectCast(FmtStream.Deserialize(memStream), ImageManagerClass.Domaininfo)
        UnPackDomainInfoByte = objDomain
        memStream.Flush()
    End Function

    ''' <summary>
    ''' To Clone Old Engagement to new Engagement
    ''' </summary>
    Public Function Clone(ByVal oldeng As Engagement) As Engagement
        ' Deep-copies the engagement by serializing it and reading it straight back, so the copy
        ' shares no objects from the graph with oldeng.
        Dim Formatter As BinaryFormatter
        Dim Stream As IO.MemoryStream
        Formatter = New BinaryFormatter
        Stream = New IO.MemoryStream()
        Formatter.Serialize(Stream, oldeng)
        ' The stream must be rewound after Serialize, or Deserialize would read from the end.
        Stream.Position = 0
        ' This round trip builds the copy without the binder, because the bytes never leave this
        ' method.
        Return DirectCast(Formatter.Deserialize(Stream), Engagement)
    End Function

    Private Function Compress( _
    ByVal buffer As Byte()) _
     As Byte()

        ' The GZip data is complete only when the inner Using disposes the GZipStream, because
        ' that is when it writes its last block and footer.
        Using memoryStream As New MemoryStream()
            Using Gs As New GZipStream(memoryStream, CompressionMode.Compress)
                Gs.Write(buffer, 0, buffer.Length)
            End Using

            ' ToArray still works after the GZipStream has closed memoryStream. Reading it inside
            ' the inner Using would give truncated data.
            Return memoryStream.ToArray()
        End Using
    End Function

    Private Function Uncompress( _
    ByVal data As Byte()) _
     As Byte()

        ' The decompressed size is not known ahead of time, so the bytes collect in a growing
        ' list.
        Dim uncompressed As New List(Of Byte)()

        Using memoryStream As New MemoryStream()

            memoryStream.Write(data, 0, data.Length)
            memoryStream.Seek(0, SeekOrigin.Begin)

            Dim count As Int32
            Using Gs As New GZipStream(memoryStream, CompressionMode.Decompress)

                ' New Byte(99) gives 100 elements. A 250-byte payload might arrive as reads of
                ' 100, 100 and 50, followed by a 0 that ends the loop.
                Dim buffer As Byte() = New Byte(99) {}
                Do
                    ' Read may return fewer bytes than asked before the end, so only a return of 0
                    ' ends the loop.
                    count = Gs.Read(buffer, 0, buffer.Length)

                    If count > 0 Then
                        ' Take(count) copies just the filled part of the buffer. In the example,
                        ' only the first 50 bytes of the last read are copied.
                        uncompressed.AddRange(buffer.Take(count))
                    End If

                Loop While count <> 0
            End Using
        End Using

        Return uncompressed.ToArray()
    End Function

    ''' <summary>
    ''' Serializes the string with BinaryFormatter and then gzips those bytes. It adds no header or
    ''' length prefix.
    ''' </summary>
    Public Function CompressString(ByVal str As String) As Byte()
        Dim bFormatter As New BinaryFormatter
        Using Stream As New IO.MemoryStream()
            bFormatter.Serialize(Stream, str)
            Return Compress(Stream.ToArray())
        End Using
    End Function
    ''' <summary>
    ''' Reverses a gzip plus BinaryFormatter payload, checking types through the binder. The root
    ''' object must be an ArrayList, or DirectCast throws.
    ''' </summary>
    Public Function DecompressArrayList(ByVal data As Byte()) As ArrayList
        Dim bFormatter As New BinaryFormatter() With {.Binder = New MessageTypesBinder()}
        Using Stream As New IO.MemoryStream(Uncompress(data))
            Dim alObject As New ArrayList
            ' When decompression yields zero bytes, the method returns a new empty ArrayList
            ' instead of calling Deserialize, which cannot read an empty stream.
            If Stream.Length > 0 Then
                alObject = DirectCast(bFormatter.Deserialize(Stream), Global.System.Collections.ArrayList)
            End If
            Return alObject
        End Using
    End Function
    ''' <summary>
    ''' Uses the same serialize-then-gzip steps as CompressString, applied to a DataSet.
    ''' </summary>
    Public Function CompressDataSet(ByVal dsData As Data.DataSet) As Byte()
        Dim bFormatter As New BinaryFormatter
        Using Stream As New IO.MemoryStream()
            bFormatter.Serialize(Stream, dsData)
            Return Compress(Stream.ToArray())
        End Using
    End Function

    Public Function DecompressDataSet(ByVal data As Byte()) As DataSet
        Dim bFormatter As New BinaryFormatter() With {.Binder = New MessageTypesBinder()}
        Using Stream As New IO.MemoryStream(Uncompress(data))
            Dim dsObject As New DataSet
            ' Zero decompressed bytes give a new empty DataSet rather than an exception.
            If Stream.Length > 0 Then
                dsObject = DirectCast(bFormatter.Deserialize(Stream), Global.System.Data.DataSet)
            End If
            Return dsObject
        End Using
    End Function

    ''' <summary>
    ''' Convert Engagement Object to byte array and compress it
    ''' </summary>
    Public Function CompressEngagement(ByVal objEngagement As Engagement) As Byte()
        ' The gzipped Engagement bytes produced here are read back by DecompressEngagement.
        Dim bFormatter As New BinaryFormatter
        Using Stream As New IO.MemoryStream()
            bFormatter.Serialize(Stream, objEngagement)
            Return Compress(Stream.ToArray())
        End Using
    End Function

    ''' <summary>
    ''' Uncompress Engagement
    ''' </summary>
    Public Function DecompressEngagement(ByVal data As Byte()) As Engagement
        Dim bFormatter As New BinaryFormatter() With {.Binder = New MessageTypesBinder()}
        Using Stream As New IO.MemoryStream(Uncompress(data))
            ' Engagement(0) is what the caller gets when decompression yields no bytes.
            Dim objEng As New Engagement(0)
            If Stream.Length > 0 Then
                objEng = DirectCast(bFormatter.Deserialize(Stream), Global.PVPLibrary.Engagement)
            End If
            Return objEng
        End Using
    End Function
    ''' <summary>
    ''' Produces the same plain, uncompressed BinaryFormatter bytes as PackByte_ArrayList.
    ''' </summary>
    Public Function PackByte_DuplicateFieldIds(ByVal DupFieldIds As ArrayList) As Byte()
        Dim mStream As New IO.MemoryStream()
        Dim FmtStream As New BinaryFormatter()
        Dim dataByteArray() As Byte
        FmtStream.Serialize(mStream, DupFieldIds)
        ReDim dataByteArray(mStream.Length)
        dataByteArray = mStream.ToArray()
        PackByte_DuplicateFieldIds = dataByteArray
        mStream.Flush()
    End Function
    ''' <summary>
    ''' Function to Convert ArrayList to ByteArray
    ''' </summary>
    Public Function PackByte_ArrayList(ByVal obj As ArrayList) As Byte()
        Dim mStream As New IO.MemoryStream()
        Dim FmtStream As New BinaryFormatter()
        Dim dataByteArray() As Byte
        FmtStream.Serialize(mStream, obj)
        ReDim dataByteArray(mStream.Length)
        dataByteArray = mStream.ToArray()
        PackByte_ArrayList = dataByteArray
        mStream.Flush()
    End Function

    ''' <summary>
    ''' The received messages may build only the types they carry: PVPLibrary's, ImageManagerClass's
    ''' and this library's classes, data sets, images, lists and plain values. Any other type stops the unpacking.
    ''' </summary>
    Private Class MessageTypesBinder
        Inherits SerializationBinder

        ''' <summary>
        ''' Names are compared with Type.FullName. Generic types are listed by their open
        ''' definition, such as List`1, and IsMessageType checks their type arguments separately.
        ''' </summary>
        Private Shared ReadOnly FrameworkTypes() As String = {"System.String", "System.Decimal", "System.DateTime", "System.TimeSpan", "System.Guid", "System.DBNull", "System.Version",
            "System.Collections.ArrayList", "System.Collections.Hashtable", "System.Collections.Generic.List`1", "System.Collections.Generic.Dictionary`2",
            "System.Collections.Generic.KeyValuePair`2", "System.Collections.Generic.GenericEqualityComparer`1", "System.Collections.Generic.ObjectEqualityComparer`1",
            "System.Data.DataSet", "System.Data.DataTable", "System.Drawing.Bitmap"}

        ''' <summary>
        ''' The formatter calls this for every type named in the stream, including nested and
        ''' element types, before creating any instance of it.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            ' With throwOnError True, a type name that cannot be resolved throws here instead of
            ' returning Nothing.
            Dim objType As Type = Type.GetType(typeName & ", " & assemblyName, True)
            ' A disallowed type stops the whole Deserialize call with this SerializationException,
            ' so no partial object is returned.
            If Not IsMessageType(objType) Then Throw New SerializationException("A received message holds a type it may not carry: " & typeName)
            Return objType
        End Function

        Private Shared Function IsMessageType(ByVal objType As Type) As Boolean
            ' Arrays are judged by their element type. Byte() passes because Byte is primitive,
            ' and Object() fails because Object is neither primitive nor listed.
            If objType.IsArray Then Return IsMessageType(objType.GetElementType())
            ' This check runs before the assembly test, so a generic type from an allowed assembly
            ' still fails if any of its arguments is disallowed. For example, Dictionary(Of
            ' String, Object) is rejected because of Object.
            If objType.IsGenericType AndAlso Not objType.GetGenericArguments().All(AddressOf IsMessageType) Then Return False
            ' Primitives and enums pass from any assembly. Any type from the assemblies of
            ' Engagement, EngInfo or this binder passes by assembly identity.
            If objType.IsPrimitive OrElse objType.IsEnum OrElse objType.Assembly Is GetType(Engagement).Assembly OrElse objType.Assembly Is GetType(MessageTypesBinder).Assembly OrElse objType.Assembly Is GetType(ImageManagerClass.EngInfo).Assembly Then Return True
            Return Array.IndexOf(FrameworkTypes, If(objType.IsGenericType, objType.GetGenericTypeDefinition().FullName, objType.FullName)) >= 0
        End Function
    End Class

End Class

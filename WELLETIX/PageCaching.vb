Imports System.IO
Imports System.IO.File
Imports Microsoft
Imports Microsoft.Win32
Imports EvriFen.SPVerificationWizard
Imports System.Data.OleDb
Imports Microsoft.VisualBasic

Module PageCaching
    
    ''' <summary>
    ''' Retry counter shared by the recursive calls in CheckImagesInLocalFolder. Each failed attempt
    ''' adds one. It goes back to 0 after any success and again once it reaches 5.
    ''' </summary>
    Dim intTry As Int32
    ''' <summary>
    ''' Parsed with CDate in DeleteSylaNexImgFolder. The image root folder is deleted when its
    ''' creation date is on or before this date. A value CDate cannot parse makes that function
    ''' return False.
    ''' </summary>
    Public strCache_DelDate As String
    ''' <summary>
    ''' When True, DownloadAllImages_Loading fetches no missing pages. Pages already cached on disk
    ''' are still loaded into the dictionary.
    ''' </summary>
    Public blnEMAClosed As Boolean
    ''' <summary>
    ''' Page ids to cache. Both loops in DownloadAllImages_Loading run from index 1 to UBound, so
    ''' element 0 is never read.
    ''' </summary>
    Public arrPageID As Int32()
    ''' <summary>
    ''' Cache folder for the current engagement. Each cached page is a file in it whose name is the
    ''' page id. CreateLocalDataFolder sets it only when blnFromRW is True.
    ''' </summary>
    Public Splocalpath As String
    ''' <summary>
    ''' Gates most of the module: the cache path, downloading, and whether Encrypt/Decrypt read the
    ''' domain id from CommonCode or from CommonCode.objEMA.
    ''' </summary>
    Public blnFromRW As Boolean
    Public blnIsSPVRDC As Boolean
    ''' <summary>
    ''' In-memory cache of decoded page images, keyed by page id. DownloadAllImages_Loading clears
    ''' it at the start of each load and then fills it from the disk cache.
    ''' </summary>
    Public dictSourceDocImages As New Dictionary(Of Int32, Image)

    ''' <summary>
    ''' Builds the path as image cache root, fixed folder name, DBPath, domain and engagement id.
    ''' For example, engagement 42 ends in "\&lt;domain&gt;\42". It only computes the path and does
    ''' not create the folder. When blnFromRW is False it returns whatever Splocalpath already
    ''' holds.
    ''' </summary>
    Public Function CreateLocalDataFolder(ByVal intEngagementid As Int32, ByVal ClientNumber As String, ByVal domainabbr As String, ByVal strtaxyear As String) As String
        Try
            Dim SpImgFolder As String = "SylanexImgFolder"
            If blnFromRW = True Then
                Splocalpath = CommonCode.strImageCachePath & "\" & SpImgFolder & "\" & CommonCode.DBPath & "\" & CommonCode.strDomain & "\" & intEngagementid.ToString()
            End If
            Return Splocalpath
        Catch ex As Exception
        End Try
    End Function

#Region "To delete the engagement file when deleted by using Object EngagementID"
    ''' <summary>
    ''' Deletes the folder and everything under it. It returns False instead of throwing when the
    ''' delete fails, including when the folder does not exist.
    ''' </summary>
    Private Function DeleteEngFile(ByVal strPath As String) As Boolean
        Dim dirs As New DirectoryInfo(strPath)
        Try
            dirs.Delete(True)
            DeleteEngFile = True
        Catch
            DeleteEngFile = False
        End Try
    End Function
#End Region
    'This function creates new folder.
#Region "To create the new folder"
    ''' <summary>
    ''' DirectoryInfo.Delete() without the recursive flag throws on a folder that has content. In
    ''' that case the catch returns False and the existing folder is left as it was.
    ''' </summary>
    Private Function CreateNewFolder(ByVal strFolderName As String) As Boolean
        Dim dirs As New DirectoryInfo(strFolderName)

        'If the specified folder exists it is deleted and created again, or else it is created.
        Try
            If dirs.Exists = False Then
                dirs.Create()
            Else
                dirs.Delete()
                dirs.Create()

            End If
            Return True
        Catch ex As Exception
            dirs = Nothing
            Return False
        Finally
            dirs = Nothing
        End Try
    End Function
#End Region
    'This Function checks whether folder exists or not.
#Region "To Check whether a folder exists or not"
    ''' <summary>
    ''' If reading Exists throws, the catch falls through and the function ends with the default
    ''' Boolean, False.
    ''' </summary>
    Private Function FolderExists(ByVal strFolderName As String) As Boolean
        'This function returns true or false based on whether specified folder exists or not.
        Dim dirs As New DirectoryInfo(strFolderName)
        Try
            If dirs.Exists = True Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            dirs = Nothing
        Finally
            dirs = Nothing
        End Try
    End Function
#End Region
    'This function creates the folder with the specified path.

#Region "To create the required file"
    ''' <summary>
    ''' DirectoryInfo.Create also creates missing parent folders and does nothing if the folder
    ''' already exists. Calling this on an existing path therefore still returns True.
    ''' </summary>
    Private Function CreateFolder(ByVal strPath As String) As Boolean
        'This function returns false if it fails to create folder mentioned in strpath.
        Dim dirs As New DirectoryInfo(strPath)

        Try
            dirs.Create()
            Return True
        Catch
            dirs = Nothing
            Return False
        Finally
            dirs = Nothing
        End Try
    End Function
#End Region

    'This function deletes the folder with the specified path.

#Region "To Delete the folder with specified Path"
    ''' <summary>
    ''' Recursive delete of the folder and its content. Any failure, such as a missing folder or a
    ''' locked file, returns False instead of throwing.
    ''' </summary>
    Private Function DeleteFolder(ByVal strPath As String) As Boolean
        'This function returns false if it fails to delete folder specified by strPath.
        Dim dirs As New DirectoryInfo(strPath)
        Try
            dirs.Delete(True)
            Return True

        Catch
            Return False
        Finally
            dirs = Nothing
        End Try
    End Function
#End Region

    'This function retrieves the given source document page from url.

#Region "To get Image from URL"
    ''' <summary>
    ''' Chooses the web service proxy. If strRWWebServicePath is Nothing, it uses one proxy type
    ''' with gstrWebServicePath; otherwise it uses the wizard type with the RW path. The proxy is
    ''' held as Object, so SetUrl and GetImage are bound at run time. When blnFromRW is False the
    ''' function returns Nothing. Errors are rethrown so that callers can retry or log them.
    ''' </summary>
    Public Function GetSourceDocumentPageFromUrl(ByVal intEngagementPageID As Int32, Optional ByVal blnIsThumbnail As Boolean = False) As Image
        Dim obj As Object
        Dim intEngagementID As Int32
        Dim strURL As String

        Try
            If blnFromRW = True Then
                intEngagementID = CommonCode.intEngagementID

                If CommonCode.strRWWebServicePath Is Nothing Then
                    obj = New EvriFen.SPVerification
                    strURL = CommonCode.gstrWebServicePath
                Else
                    obj = New EvriFen.SPVerificationWizard
                    strURL = CommonCode.strRWWebServicePath
                End If
                obj.SetUrl = strURL
                ' Sends the session GUID and the engagement id from CommonCode together with the
                ' requested page id and thumbnail flag, then casts the reply to Image.
                Return DirectCast(obj.GetImage(CommonCode.strGUID, intEngagementID, intEngagementPageID, blnIsThumbnail), System.Drawing.Image)

            End If

        Catch ex As Exception
            Throw ex
        Finally
            obj = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Downloads the whole response into memory before decoding it as an image. The MemoryStream is
    ''' left referenced by the returned Image, because Image.FromStream reads from its stream while
    ''' the image is in use.
    ''' </summary>
    Private Function OpenRead(ByVal strURL As String) As Image
        Dim bytData() As Byte
        Dim objWC As New System.Net.WebClient

        bytData = objWC.DownloadData(strURL)
        Dim img As Image = Nothing
        img = System.Drawing.Image.FromStream(New MemoryStream(bytData))

        Try
            Return img
        Catch ex As Exception
            bytData = Nothing
            img = Nothing
            objWC = Nothing
        Finally
            bytData = Nothing
            objWC = Nothing

        End Try
    End Function
#End Region
    'This function verifies whether specified image is present in defined folder or not.
    'If it exists it returns the image from the folder, or else it creates the folder
    'with specified path, gets the image from the url and saves the image into folder.

#Region "To Check the images in the Local folder."
    ''' <summary>
    ''' Returns a page from the disk cache, or fetches it, caches it and returns it. A failure is
    ''' logged and the call recurses with intTry raised. A fifth consecutive failure resets intTry
    ''' and returns Nothing, so a caller gets either an image or Nothing rather than an exception.
    ''' </summary>
    Public Function CheckImagesInLocalFolder(ByVal pathToImage As String, ByVal intEngPageID As Int32, ByVal strFileType As String, Optional ByVal blnFromURL As Boolean = False) As Image
        Dim bytBytearray() As Byte
        Dim tmpimage As Image

        Try
            ' The read path defaults to pathToImage\pageId. When blnFromRW is True it becomes
            ' Splocalpath\pageId. The write branch always uses Splocalpath, so both paths agree
            ' only in the RW case.
            Dim filename = pathToImage & "\" & intEngPageID
            If blnFromRW = True Then
                filename = Splocalpath & "\" & intEngPageID
            End If

            If FolderExists(Splocalpath) = False Then
                CreateFolder(Splocalpath)
            End If

            If intTry < 5 Then
                ' Passing blnFromURL as True skips the cached file and fetches again, overwriting
                ' the file. Recursive retries leave blnFromURL at False, so a retry may read a
                ' file the failed call already wrote.
                If System.IO.File.Exists(filename) = True And blnFromURL = False Then
                    bytBytearray = CommonCode.ConvertFileToBytes(filename)
                    If CommonCode.CustomEngagement = False Then
                        ' Files are stored encrypted unless CustomEngagement is True. This must
                        ' match the condition used when writing, or the decode fails.
                        bytBytearray = Decrypt(bytBytearray)
                    End If
                    tmpimage = UnpackByte_Image(bytBytearray)
                    intTry = 0
                    Try
                        ' Shrinking the array to a single element drops the reference to the large
                        ' page buffer before the image is returned.
                        ReDim bytBytearray(0)
                    Catch ex As Exception
                    End Try
                    Return tmpimage
                Else

                    ' The page is fetched at full size because the thumbnail flag is left at its
                    ' default of False.
                    tmpimage = GetSourceDocumentPageFromUrl(intEngPageID)
                    bytBytearray = PackImage_ByteArray(tmpimage)
                    If CommonCode.CustomEngagement = False Then
                        bytBytearray = Encrypt(bytBytearray)
                    End If
                    ' The encrypted bytes are written under the page id, so the next call for this
                    ' page takes the cached branch.
                    CommonCode.ConvertBytesToFile(bytBytearray, Splocalpath & "\" & intEngPageID)
                    intTry = 0
                    Try
                        ReDim bytBytearray(0)
                    Catch ex As Exception
                    End Try
                    Return tmpimage
                End If
            Else

                ' Fifth failure in a row: the counter is reset for the next page and the function
                ' ends returning Nothing.
                intTry = 0

            End If
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, False, 0)
            bytBytearray = Nothing
            intTry = intTry + 1
            ' Retries recursively. For example, if the fetch keeps failing, the calls with intTry
            ' 0 to 4 fail in turn, the call with intTry 5 returns Nothing, and If() falls back to
            ' this frame's tmpimage. That fallback matters when the fetch succeeded but encrypting
            ' or saving failed: the image already fetched is still returned.
            tmpimage = If(CheckImagesInLocalFolder(pathToImage, intEngPageID, strFileType), tmpimage)
            Return tmpimage
        Finally
            bytBytearray = Nothing
        End Try
    End Function
#End Region

#Region "To get temporary images"
    ''' <summary>
    ''' The parameter shadows the module field of the same name. Its value is opened as an address
    ''' through WebClient and decoded directly into an image, without caching or decryption.
    ''' </summary>
    Private Function GetTempImage(ByVal Splocalpath As String) As Image

        Dim objWebClient As System.Net.WebClient = New System.Net.WebClient

        Dim streamToGo As IO.Stream = objWebClient.OpenRead(Splocalpath)

        Dim img As Image = System.Drawing.Image.FromStream(streamToGo)
        streamToGo.Close()

        Return img
    End Function

#End Region
    ''' <summary>
    ''' Works depth-first: each subfolder is cleaned before its own age is checked. A subfolder
    ''' whose creation date is 7 or more days old is deleted along with its content.
    ''' </summary>
    Private Sub CleanAllDataBefore7Days(ByVal StrPath As String)
        Dim di As New DirectoryInfo(StrPath)
        Try
            If di.Exists Then
                Dim rgSubDi() As DirectoryInfo = di.GetDirectories()
                Dim iCount As Int32 = 0
                While (iCount < rgSubDi.Length)
                    Dim ddi As DirectoryInfo = rgSubDi(iCount)
                    CleanAllDataBefore7Days(ddi.FullName)
                    ' Stops at a folder whose creation date reads as 1/1/1601, the date the
                    ' framework reports when no creation time is available. Exit Sub also skips
                    ' that folder's remaining siblings at this level.
                    If CheckdateandTime(ddi.FullName) = "1/1/1601" Then Exit Sub
                    ' DateDiff counts calendar-day boundaries between the date part of the
                    ' creation time and now. A folder created on the 1st is deleted from the 8th
                    ' on (7 days); on the 7th (6 days) it is kept.
                    If DateDiff("d", CheckdateandTime(ddi.FullName), Now, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1) >= 7 Then
                        ClearFolderHide(ddi.FullName)
                        ddi.Delete(True)
                    End If
                    iCount += 1
                End While
            End If
        Catch ex As Exception
            di = Nothing
        Finally
            di = Nothing
        End Try
    End Sub

    'This function returns the date of the created directory.
#Region "To check the Date and Time of the File"
    ''' <summary>
    ''' Returns only the date part of the creation time. If an exception is caught, the function
    ''' ends with the default Date value.
    ''' </summary>
    Private Function CheckdateandTime(ByVal sppath As String) As Date
        Dim di As New DirectoryInfo(sppath)
        Dim fdate As Date
        Try
            fdate = di.CreationTime.Date
            Return fdate
        Catch ex As Exception
            di = Nothing
        Finally
            di = Nothing
        End Try
    End Function
#End Region
    'In this function we are serializing the imagedata and convert it to byte array and writes into the destination.
#Region "To write the Bytearray of Image into the destination"
    ''' <summary>
    ''' FileMode.Create truncates any existing file before the bytes are packed. The bytes come from
    ''' the external marshalling object and are not encrypted, so this format differs from the
    ''' encrypted page cache.
    ''' </summary>
    Private Function converttobytes_write(ByVal Image As System.Drawing.Image, ByVal Filepath As String) As Boolean
        Dim objWS As New EvriFen.DORLEVIKMarshalling
        Dim strmWriter As FileStream = New FileStream(Filepath, FileMode.Create)
        Dim addedImage() As Byte

        Try
            addedImage = objWS.PackImage_ByteArray(Image)
            strmWriter.Write(addedImage, 0, addedImage.Length)
            strmWriter.Close()
            strmWriter = Nothing
            Return True
        Catch ex As Exception
            converttobytes_write = False
            strmWriter = Nothing
            addedImage = Nothing
            objWS = Nothing
            Throw ex
        Finally
            strmWriter = Nothing
            objWS = Nothing
            addedImage = Nothing
        End Try
    End Function
#End Region
    'In this function we are reading the datafromfile and convert it to image and return it.
#Region "To convertdata which was readed into Image"
    ''' <summary>
    ''' ReDim with the stream length as upper bound gives an array one byte longer than the file.
    ''' Only Length bytes are read, so the last element stays zero. No decryption is applied, so
    ''' this reads what converttobytes_write writes, not the encrypted page cache.
    ''' </summary>
    Private Function converttoImage_Read(ByVal Filepath As String) As Image
        Dim objWS As New EvriFen.DORLEVIKMarshalling
        Dim strmReader As FileStream = New FileStream(Filepath, FileMode.Open, FileAccess.Read)
        Dim readByte() As Byte
        Try
            ReDim readByte(strmReader.Length)
            strmReader.Read(readByte, 0, Convert.ToInt32(strmReader.Length))
            strmReader.Close()
            Return objWS.UnpackByte_Image(readByte)
        Catch ex As Exception
            Throw ex
        Finally
            strmReader = Nothing
            objWS = Nothing
            readByte = Nothing
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Prepares the whole engagement. It resolves the cache folder and validates it against a
    ''' page-count marker, then downloads every missing page, then decodes all cached pages into
    ''' dictSourceDocImages. Each phase depends on the previous one: the load phase only sees files
    ''' the download phase managed to write.
    ''' </summary>
    Public Sub DownloadAllImages_Loading()

        Dim strDomain As String
        Dim strPath As String
        Dim addedImage() As Byte
        Dim AddDoc As Image

        Try
            dictSourceDocImages.Clear() 'To clear the Hashstable for the new Engagement.

            Dim SpImgFolder As String = "SylanexImgFolder"

            Dim NumberOfFiles As Int32
            Dim NumberOffilesinCache As String
            Dim readfile As Int32

            If blnFromRW = True Then

                Dim spimageCache_path As String = CommonCode.strImageCachePath
                Dim no_of_pages As Integer = UBound(arrPageID)

                Splocalpath = PageCaching.CreateLocalDataFolder(CommonCode.intEngagementID, CommonCode.strClientNumber, CommonCode.strDomain, CommonCode.intTaxYear)
                ClearFolderHide(CommonCode.strImageCachePath & "\" & SpImgFolder)
                ' May delete the entire image root according to strCache_DelDate. Splocalpath is
                ' then recreated by the FolderExists check below.
                PageCaching.DeleteSylaNexImgFolder(CommonCode.strImageCachePath & "\" & SpImgFolder)

                ' The marker file lies inside the cache folder and is named by the client number.
                ' Deleting the folder removes the marker too, so it is rewritten after every
                ' rebuild.
                strPath = Splocalpath & "\" & CommonCode.strClientNumber

                ' CInt throws on a non-numeric status. The outer catch then logs the error and
                ' skips the whole load.
                NumberOfFiles = CInt(CommonCode.strSourceDocumentStatus)
            End If
            If FolderExists(Splocalpath) = False Then
                CreateFolder(Splocalpath)
                CreateandWriteversionintotextfile(strPath, NumberOfFiles)
            Else
                If System.IO.File.Exists(strPath) Then

                    NumberOffilesinCache = ReadversionfromtextFile(strPath)
                    ' Integer is compared with the string read from the marker, and VB converts
                    ' between them. For example, marker "12" and 12 pages leave the cache as it
                    ' is; 13 pages wipe it so every page is fetched again.
                    If NumberOfFiles <> NumberOffilesinCache Then
                        DeleteFolder(Splocalpath)
                        CreateFolder(Splocalpath)
                        CreateandWriteversionintotextfile(strPath, NumberOfFiles)
                    End If

                Else
                    ' If the marker is missing, the folder is wiped only when an engagement object
                    ' exists and it is not from the service center. Otherwise the existing files
                    ' are reused and no marker is written.
                    If CommonCode.objEMA IsNot Nothing AndAlso CommonCode.objEMA.objEngagement.FromServiceCenter <> "1" Then
                        DeleteFolder(Splocalpath)
                        CreateFolder(Splocalpath)
                        CreateandWriteversionintotextfile(strPath, NumberOfFiles)
                    End If

                End If
            End If
            If blnFromRW = True Then
                ' Pages already on disk are skipped, so a repeated run only fetches what is
                ' missing.
                For intIndexCount = 1 To UBound(arrPageID)
                        If blnEMAClosed = False Then
                            readfile = arrPageID(intIndexCount)
                            If System.IO.File.Exists(Splocalpath & "\" & readfile) = False Then
                                    CommonCode.intEngagementID = CommonCode.intEngagementID
                                    strDomain = CommonCode.strDomain
                                    ' Per-page errors are swallowed so one bad page does not stop
                                    ' the rest. That page stays missing and the load loop below
                                    ' skips it.
                                    Try
                                    AddDoc = GetSourceDocumentPageFromUrl(readfile)
                                    addedImage = PackImage_ByteArray(AddDoc)
                                    If CommonCode.CustomEngagement = False Then
                                        addedImage = Encrypt(addedImage)
                                    End If
                                    CommonCode.ConvertBytesToFile(addedImage, Splocalpath & "\" & readfile)
                                    Try
                                        ReDim addedImage(0)
                                        addedImage = Nothing
                                        ' The fetched image is disposed because the load phase
                                        ' decodes each page again from its file.
                                        AddDoc.Dispose()
                                        AddDoc = Nothing
                                    Catch ex As Exception
                                    End Try
                                Catch ex As Exception
                                End Try
                            End If
                        End If
                    addedImage = Nothing
                    AddDoc = Nothing
                Next
            End If

            Try
                ' Decrypts and decodes each cached page not yet in the dictionary. The catch sits
                ' outside the loop, so one failing page stops the loading of every page after it.
                For i = 1 To UBound(arrPageID)
                    Dim readByte As Byte()
                    Dim LoadedDoc As Image
                    Dim pageid As Int32 = arrPageID(i)
                    If System.IO.File.Exists(Splocalpath & "\" & pageid) AndAlso dictSourceDocImages.ContainsKey(pageid) = False Then
                        readByte = CommonCode.ConvertFileToBytes(Splocalpath & "\" & pageid)
                        If CommonCode.CustomEngagement = False Then
                            readByte = Decrypt(readByte)
                        End If
                        LoadedDoc = UnpackByte_Image(readByte)
                        ' UnpackByte_Image returns Nothing on a bad file, and that Nothing is
                        ' stored under the page id all the same.
                        AddSourceDocImageToDictionary(pageid, LoadedDoc)
                    End If
                Next
            Catch ex As Exception
            End Try

            Try
                ' Forces a collection after the large image buffers created above, and waits for
                ' finalizers to run.
                GC.Collect()
                GC.WaitForPendingFinalizers()
           Catch ex As Exception
            End Try

        Catch ex As Threading.ThreadAbortException
            ' ResetAbort cancels a Thread.Abort aimed at this thread, so it keeps running after
            ' the error is logged.
            Threading.Thread.ResetAbort()
            CommonCode.WriteErrorInFile(ex, False, 0)
        Catch ex As Exception
            addedImage = Nothing
            AddDoc = Nothing
            CommonCode.WriteErrorInFile(ex, False, 0)
        Finally
            addedImage = Nothing
            AddDoc = Nothing
        End Try
    End Sub
#Region "To get the number of files in the folder"
    ''' <summary>
    ''' Counts the files in the folder by enumerating them, writing each path to the console.
    ''' GetFiles is called outside the Try, so a missing folder throws to the caller.
    ''' </summary>
    Private Function NoofFilesInDir(ByVal Path As String)
        Dim fact As Integer
        Dim objEnum As IEnumerator
        Dim strresult As String()
        strresult = IO.Directory.GetFiles(Path)
        Try
            objEnum = strresult.GetEnumerator()
            While objEnum.MoveNext()
                Console.WriteLine(CStr(objEnum.Current))
                fact = fact + 1
            End While
            Return fact
        Catch ex As Exception
            strresult = Nothing
            objEnum = Nothing
        Finally
            strresult = Nothing
            objEnum = Nothing
        End Try
    End Function
#End Region
    ''' <summary>
    ''' In Y/N mode, DBNull gives False and only the exact value "Y" gives True. Otherwise the value
    ''' is compared with 1 through late binding, and only a value equal to 1 gives True.
    ''' </summary>
    Private Function ConvertDataColumn_Object(ByRef value As Object, Optional ByVal Y_NValues As Boolean = True) As Boolean
        If Y_NValues = True Then
            If IsDBNull(value) Then
                Return False
            ElseIf value = "Y" Then
                Return True
            Else
                Return False
            End If
        Else
            If value = 1 Then
                Return True
            Else
                Return False
            End If
        End If
    End Function
#Region "To read the number of files as text from the text file"
    ''' <summary>
    ''' Reads only the first line of the marker file, which holds the page count. An empty file
    ''' yields Nothing. The Finally closes both streams whether the read succeeds or fails.
    ''' </summary>
    Private Function ReadversionfromtextFile(ByVal path As String) As String
        Dim filestream As New FileStream(path, FileMode.Open, FileAccess.Read)
        Dim strvar As String
        Dim streamreader As New StreamReader(filestream)
        Try
            strvar = streamreader.ReadLine
            Return strvar
        Catch ex As Exception
            streamreader.Close()
            filestream.Close()
            filestream = Nothing
            streamreader = Nothing
        Finally
            streamreader.Close()
            filestream.Close()
            filestream = Nothing
            streamreader = Nothing

        End Try

    End Function
#End Region
#Region "To create and write the number of files into text file"
    ''' <summary>
    ''' Overwrites the marker with the page count as a single line. Closing the writer in the
    ''' Finally flushes the line to disk.
    ''' </summary>
    Private Function CreateandWriteversionintotextfile(ByVal path As String, ByVal version As String) As String
        Dim filestream As New FileStream(path, FileMode.Create, FileAccess.Write)
        Dim streenwriter As New StreamWriter(filestream)
        Try
            streenwriter.WriteLine(version)
        Catch ex As Exception
            streenwriter.Close()
            filestream.Close()
            streenwriter = Nothing
            filestream = Nothing
        Finally
            streenwriter.Close()
            filestream.Close()
            streenwriter = Nothing
            filestream = Nothing
        End Try
    End Function
#End Region
    'In this Function we are saving the imagedata and convert it to byte array.
#Region "To pack Image into Byte Array"
    ''' <summary>
    ''' PNG encoding is lossless, so a page decoded back from the cache has the same pixels as the
    ''' fetched image.
    ''' </summary>
    Private Function PackImage_ByteArray(ByVal img As Image) As Byte()

        Dim ms As New MemoryStream

        Try

            img.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
            Dim bytarray() As Byte
            ReDim bytarray(ms.Length)
            bytarray = ms.ToArray
            Return bytarray

        Catch ex As Exception
            ms.Flush()
            ms = Nothing
        Finally
            ms.Flush()
            ms = Nothing
        End Try

    End Function
#End Region

    'this function encrypts the files
    Public Function Encrypt(ByVal strData() As Byte) As Byte()
        ' Encrypts with TripleDES through a CryptoStream into memory, using the class defaults of
        ' CBC mode and PKCS7 padding. The output rounds up to the next multiple of 8 bytes: 100
        ' bytes become 104, and 104 become 112. Key and IV must be byte-identical to those in
        ' Decrypt, or cached pages cannot be read back.
        Dim fileData() As Byte = strData
        Dim ms As New MemoryStream
        Dim alg As New System.Security.Cryptography.TripleDESCryptoServiceProvider
        Dim strDomainID As String

        ' When blnFromRW is False, CommonCode.objEMA must be set. Otherwise this line throws
        ' outside the Try and the exception reaches the caller.
        If blnFromRW = True Then
            strDomainID = CommonCode.DomainID
        Else
            strDomainID = CommonCode.objEMA.objEngagement.DomainID
        End If

        strDomainID = strDomainID.PadRight(12, " ")

        Dim key() As Byte = System.Text.Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_24_BYTES")
        Dim iv() As Byte = System.Text.Encoding.ASCII.GetBytes("IV_PLCHD")
        Try

            If key Is Nothing Then
                alg.GenerateKey()
                alg.GenerateIV()
                key = alg.Key
                iv = alg.IV
            Else
                alg.Key = key
                alg.IV = iv
            End If
            Dim encryptor As System.Security.Cryptography.ICryptoTransform = alg.CreateEncryptor(key, iv)
            Dim cs As New System.Security.Cryptography.CryptoStream(ms, encryptor, System.Security.Cryptography.CryptoStreamMode.Write)
            cs.Write(fileData, 0, fileData.Length)
            ' FlushFinalBlock writes the padded last block. Without it, up to 8 trailing bytes
            ' would never reach the memory stream.
            cs.FlushFinalBlock()
            ms.Position = 0
            ' VB array bounds are inclusive, so an upper bound of Length - 1 gives exactly Length
            ' bytes.
            Dim encryptedContent(CType(ms.Length - 1, Integer)) As Byte
            ms.Read(encryptedContent, 0, CType(ms.Length, Integer))
            cs.Close()
            cs = Nothing
            Return encryptedContent
        Catch ex As Exception
            fileData = Nothing
            ms.Close()
            ms = Nothing
        Finally
            fileData = Nothing
            ms.Close()
            ms = Nothing
        End Try
    End Function

#Region "To Decrypt the encrypted data"
    ''' <summary>
    ''' Reverses Encrypt with the same key, IV and defaults. Wrong keys, or truncated or corrupted
    ''' input, fail on padding removal; the error is logged and Nothing is returned, never thrown.
    ''' For example, 104 encrypted bytes decrypt back to the original 100.
    ''' </summary>
    Public Function Decrypt(ByVal data() As Byte) As Byte()
        Dim strDomainID As String
        If blnFromRW = True Then
            strDomainID = CommonCode.DomainID
        Else
            strDomainID = CommonCode.objEMA.objEngagement.DomainID
        End If

        strDomainID = strDomainID.PadRight(12, " ")
        Dim key() As Byte = System.Text.Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_24_BYTES")
        Dim iv() As Byte = System.Text.Encoding.ASCII.GetBytes("IV_PLCHD")
        Dim ms As New MemoryStream
        Dim alg As New System.Security.Cryptography.TripleDESCryptoServiceProvider
        Try
            alg.Key = key
            alg.IV = iv
            Dim decryptor As System.Security.Cryptography.ICryptoTransform = alg.CreateDecryptor(key, iv)
            Dim cs As New System.Security.Cryptography.CryptoStream(ms, decryptor, System.Security.Cryptography.CryptoStreamMode.Write)
            cs.Write(data, 0, data.Length)
            cs.FlushFinalBlock()
            ms.Position = 0
            Dim decryptedContent(CType(ms.Length - 1, Integer)) As Byte


            ms.Read(decryptedContent, 0, CType(ms.Length, Integer))
            cs.Close()
            cs = Nothing
            Return decryptedContent
        Catch ex As Exception
            CommonCode.WriteErrorInFile(ex, False, 0)
            ms.Close()
            ms = Nothing
            alg = Nothing
        Finally
            ms.Close()
            ms = Nothing
            alg = Nothing
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Copies the bytes into a new stream and rewinds it before decoding, because FromStream reads
    ''' from the current position. Any failure, including a Nothing array from a failed Decrypt, is
    ''' swallowed and yields Nothing.
    ''' </summary>
    Private Function UnpackByte_Image(ByVal bytearray() As Byte) As Image
        Dim ms As New MemoryStream

        Try
            ms.Write(bytearray, 0, bytearray.Length)
            ms.Seek(0, SeekOrigin.Begin)
            Dim img As Image = System.Drawing.Image.FromStream(ms)
            Return img
        Catch ex As Exception
            ms.Flush()
            ms = Nothing
        Finally
            ms.Flush()
            ms = Nothing
        End Try
    End Function

#Region "To Delete the Image folder which are created at Cache path"
    ''' <summary>
    ''' Deletes the folder only when its creation date is on or before strCache_DelDate, and returns
    ''' True only in that case. In every other case, including an unparseable date, it returns
    ''' False.
    ''' </summary>
    Public Function DeleteSylaNexImgFolder(ByVal strpath As String) As Boolean
        Dim dirs As New DirectoryInfo(strpath)
        Try
            Dim createdate As Date
            Dim serverdate As Date

            createdate = dirs.CreationTime.Date
            If dirs.Exists = True Then
                serverdate = CDate(strCache_DelDate).Date
                If createdate <= serverdate Then
                    ClearFolderHide(strpath)
                    dirs.Delete(True)
                    Return True
                End If
            End If
        Catch ex As Exception
            dirs = Nothing
            Return False
        Finally
            dirs = Nothing
        End Try
    End Function
#End Region

    ''' <summary>
    ''' The first image stored for a page id is kept. Later duplicates are ignored rather than
    ''' letting Dictionary.Add throw.
    ''' </summary>
    Public Sub AddSourceDocImageToDictionary(ByVal ImagePageId As Int32, ByVal ImageToAdd As Image)
        If dictSourceDocImages.ContainsKey(ImagePageId) = False Then
            dictSourceDocImages.Add(ImagePageId, ImageToAdd)
        End If
    End Sub

End Module

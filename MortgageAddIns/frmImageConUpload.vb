' Converts a loan application's local TIFF and PDF files into one image per page at two
' resolutions and uploads each page to the server, with progress shown on this form. After the
' form loads, a one-shot timer runs ConvertFiles on the UI thread. It counts pages for every file
' first, then sends each PDF to PDFToPNG and each TIFF to SplittTif, which number pages with a
' running counter shared across files. Each converted page is uploaded on its own thread through
' UploadPage, which marshals back to ShowProgress. When the uploaded count reaches the total,
' ShowProgress updates the database, deletes the local images and closes the form.
Imports System.IO
Imports System.Xml
Imports Pdftools
Imports System.Drawing.Imaging
Imports System.Threading
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.PDFFile
Imports O2S.Components.PDF4NET.Graphics
Imports O2S.Components
Imports System.Windows.Forms
Imports System.Diagnostics
Imports AlriDorNew

Public Class frmImageConUpload

    ''' <summary>
    ''' Holds the same FileDetails entries as LoanApplication.Files, filled in the Load handler and
    ''' walked twice by ConvertFiles.
    ''' </summary>
    Private arrFileList As ArrayList
    ''' <summary>
    ''' Running page number used to name output files; it continues across all files of one run, so
    ''' names stay distinct within the run.
    ''' </summary>
    Private intCurrPageNo As Integer
    Private intTotalPages As Integer
    ''' <summary>
    ''' Error text shared by the conversion methods; ConvertFiles throws it if any PDF fails to open
    ''' during the counting pass.
    ''' </summary>
    Dim strErrorDesc As String = String.Empty
    ''' <summary>
    ''' Folder of the executing assembly; every output image, XML and .bin file goes under a
    ''' subfolder named after the application ID.
    ''' </summary>
    Dim _OutFolderPath As String
    Private blnIsResubmitted As Boolean
    ''' <summary>
    ''' Obtained once per form with the web service URL and then called from the upload worker
    ''' threads as well as from the UI thread.
    ''' </summary>
    Dim objAddInSupport = Add_Ins_Helper.AddInsSupport.GetInstance(ApplicationSettings.LoadWSUrl())
    Dim objNetworkFailedWindow As New frmNetworkFailedWindow
    ''' <summary>
    ''' Maps a page file name to its 108 dpi page record. The conversion methods write it on the UI
    ''' thread and upload threads read it, so every access is wrapped in SyncLock.
    ''' </summary>
    Dim PagesToUpload108DPI As New Dictionary(Of String, AlriDorNew.Page)
    Public Property LoanApplication As LoanApplication
    Dim _EmailDomain As String
    ''' <summary>
    ''' Set once the database update has run, so ShowProgress does not repeat the update, delete or
    ''' close for a later callback.
    ''' </summary>
    Dim _PagesUpdated As Boolean = False
    Dim timer1 As New System.Windows.Forms.Timer
    Dim CommonFnct As New CommonFunction
    Dim NetworkFailedWindowDisplay As Boolean = False

    ''' <summary>
    ''' Lets an upload thread run ShowProgress on the UI thread through Invoke, because the progress
    ''' controls may only be touched there.
    ''' </summary>
    Public Delegate Sub ShowProgressDelegate(objPage As Page)


    ''' <summary>
    ''' Stores the resubmission flag, which is later passed to the database update, and the email
    ''' domain, which is sent with every page upload.
    ''' </summary>
    Public Sub New(ByVal blnIsResubmitted As Boolean, objLoanApplication As LoanApplication, strEmailDomain As String)
        ' This call is required by the designer.
        InitializeComponent()
        Me.blnIsResubmitted = blnIsResubmitted
        LoanApplication = objLoanApplication
        _EmailDomain = strEmailDomain
        ' Add any initialization after the InitializeComponent() call.
    End Sub


    ''' <summary>
    ''' Works out the output folder, fills the header labels and file list, and starts the timer
    ''' that begins conversion once the form is running.
    ''' </summary>
    Private Sub frmImageConUpload_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        _OutFolderPath = System.Reflection.Assembly.GetExecutingAssembly().CodeBase
        _OutFolderPath = _OutFolderPath.ToLower().Replace("file:///", "")
        Dim fi As New FileInfo(_OutFolderPath)
        _OutFolderPath = fi.DirectoryName

        lblApplicationID.Text = LoanApplication.ApplicationNo
        lblLoanID.Text = LoanApplication.LoanID
        lblBorrowerName.Text = LoanApplication.BFirstName + " " + LoanApplication.BLastName

        ' New pages are numbered after those the application already has; with 4 existing pages
        ' the first new file is Page_0005.
        intCurrPageNo = LoanApplication.Pages + 1

        Dim objFileDetail As AlriDorNew.FileDetails

        'Get all file List from WorkStation(Upated)


        arrFileList = New ArrayList
        For Each objFileDetail In LoanApplication.Files
            arrFileList.Add(objFileDetail)
        Next

        lblProcessed.Text = ""
        lblUploaded.Text = ""
        lblStatus.Text = String.Empty

        ' A one-second timer lets Load finish and the form appear before the long conversion
        ' starts on the UI thread.
        timer1.Interval = 1000
        timer1.Start()
        AddHandler timer1.Tick, AddressOf Me.timerTick

    End Sub

    ''' <summary>
    ''' Any exception escaping the conversion is logged and shown, and the form stays open.
    ''' </summary>
    Private Sub timerTick(sender As Object, e As EventArgs)

        Try
            ConvertFiles()
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Runs the whole conversion in two passes over arrFileList: the first reads page counts, sets
    ''' the progress bar maximums and fails early on unreadable PDFs, and the second converts. File
    ''' types other than tif, tiff and pdf are skipped in both passes.
    ''' </summary>
    Public Sub ConvertFiles()

        Dim objPDFConv As New Pdftools.Pdf2Img.Converter
        Dim objTiffImage As TiffImage
        Dim imgCnt As Integer

        Try
            ' Stopping the timer first makes the tick a one-shot; otherwise the DoEvents calls
            ' below could process another Tick and re-enter this method.
            timer1.Stop()
            timer1.Enabled = False

            System.Windows.Forms.Application.DoEvents()

            Me.Show()
            System.Windows.Forms.Application.DoEvents()

            intTotalPages = 0

            ' Counting pass: stores each file's page count in NoOfPages, which the conversion
            ' methods use as their loop bound.
            For Each objFileDetail As AlriDorNew.FileDetails In arrFileList

                lblStatus.Text = "Processing : " & objFileDetail.FileName & "....."

                System.Windows.Forms.Application.DoEvents()

                Select Case objFileDetail.FileType.ToLower()
                    Case "tif", "tiff"
                        objTiffImage = New TiffImage(objFileDetail.FileLocalPath)

                        intTotalPages = intTotalPages + objTiffImage.PageCount
                        objFileDetail.NoOfPages = objTiffImage.PageCount

                    Case "pdf"
                        ' Opens the PDF with an empty password; a failure is recorded but the loop
                        ' goes on, so only the last failure's text is kept.
                        If Not objPDFConv.Open(objFileDetail.FileLocalPath, "") Then
                            If objPDFConv.ErrorCode = Pdf2Img.Error.FileLoadPassword Then
                                strErrorDesc = "Input File is Password Protected"
                            Else
                                strErrorDesc = "Unable to open input file"
                            End If
                            objPDFConv.Close()
                        Else

                            intTotalPages = intTotalPages + objPDFConv.PageCount
                            objFileDetail.NoOfPages = objPDFConv.PageCount
                            objPDFConv.Close()

                        End If
                End Select
            Next

            If strErrorDesc <> String.Empty Then
                Throw New Exception(strErrorDesc)
            End If

            lblStatus.Text = String.Empty

            ' Both bars share the total so the uploaded count can be compared with Maximum in
            ' ShowProgress to detect completion.
            pgbProcessed.Maximum = intTotalPages
            pgbUploaded.Maximum = intTotalPages
            For Each objFileDetail As AlriDorNew.FileDetails In arrFileList

                Select Case objFileDetail.FileType.ToLower()
                    Case "tif", "tiff"
                        SplittTif(objFileDetail)
                    Case "pdf"
                        PDFToPNG(objFileDetail)
                End Select
                imgCnt = objFileDetail.ApplicationID
            Next

        Catch ex As Exception
            Throw
        Finally
            objPDFConv = Nothing
            objTiffImage = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' For each PDF page, renders a 300 dpi colour PNG and a 108 dpi grayscale copy with the same
    ''' name in the 108Dpi subfolder, records both as Page objects and starts an upload thread.
    ''' Errors are reported through strErrorDesc and a -1 result.
    ''' </summary>
    Private Function PDFToPNG(objFileDetail As AlriDorNew.FileDetails) As Integer

        Dim objPDFConverter As New Pdftools.Pdf2Img.Converter
        Dim blnPageDeleted As Boolean

        Try

            objPDFConverter.Open(objFileDetail.FileLocalPath, "")

            ' p is one-based for RenderPage, while ExtractPage below takes p - 1.
            For p As Integer = 1 To objFileDetail.NoOfPages
                ' Render settings are set again on every page because the 108 dpi pass below
                ' changes DPI, bit depth, colour space and options on the same converter.
                objPDFConverter.DPI = 300
                objPDFConverter.BitsPerPixel = 8

                objPDFConverter.Dithering = Pdf2Img.Dithering.FloydSteinberg
                objPDFConverter.Compression = Pdf2Img.Compression.Auto
                objPDFConverter.ColorSpace = Pdf2Img.ColorSpace.Rgb
                objPDFConverter.RotateMode = Pdf2Img.RotateMode.ByDocument

                objPDFConverter.Options = Pdf2Img.RendererOption.AutoRotate 'Sets a PDF viewer-like rotate mode 2.
                objPDFConverter.RenderingMode = Pdf2Img.RenderingMode.Magic

                objPDFConverter.FillOrder = 1 ' because of big noise at 1 bit per pixel images we fix fill order now
                objPDFConverter.FilterRatio = 1


                Dim s300Width As Integer = 0
                Dim s300Height As Integer = 0
                Dim s108Width As Integer = 0
                Dim s108Height As Integer = 0

                Dim objPDFImportedPage As PDFImportedPage

                Try

                    'License of PDF4Net
                    Dim objPDF4NetPDFFile As PDF4NET.PDFFile.PDFFile = PDF4NET.PDFFile.PDFFile.FromFile(objFileDetail.FileLocalPath)
                    PDF4NET.PDFFile.PDFFile.SerialNumber = "YOUR-PDF4NET-SERIAL-NUMBER"
                    objPDFImportedPage = Nothing

                    objPDFImportedPage = objPDF4NetPDFFile.ExtractPage(p - 1)

                    ' Page size comes from PDF points (72 per inch) scaled to each target dpi; a
                    ' 720-point-high page gives 720 / 72 * 108 = 1080 and 720 / 72 * 300 = 3000.
                    ' The value passes through a string and back to Integer, which rounds to a
                    ' whole pixel count.
                    s108Height = (objPDFImportedPage.Height / 72 * 108).ToString
                    s108Width = (objPDFImportedPage.Width / 72 * 108).ToString
                    s300Height = (objPDFImportedPage.Height / 72 * 300).ToString
                    s300Width = (objPDFImportedPage.Width / 72 * 300).ToString

                    objPDF4NetPDFFile.Close()
                    objPDF4NetPDFFile.Dispose()
                    objPDF4NetPDFFile = Nothing
                    objPDFImportedPage = Nothing

                Catch ex As Exception

                    'If nothing from obove configure requires dimenstions
                    s300Height = 3300
                    ' Fixed sizes used whenever the page size cannot be read, so rendering still
                    ' gets bitmap dimensions.
                    s300Width = 2546
                    s108Height = 1188
                    s108Width = 916


                Finally

                End Try

                ' Keeps the bitmap sizes non-negative if the reported page width or height is
                ' negative.
                s300Height = Math.Abs(s300Height)
                s300Width = Math.Abs(s300Width)
                s108Height = Math.Abs(s108Height)
                s108Width = Math.Abs(s108Width)

                'Create CreateImage
                Dim strFilePath As String = String.Concat(_OutFolderPath, "\", objFileDetail.ApplicationID)

                If Directory.Exists(strFilePath) = False Then
                    Directory.CreateDirectory(strFilePath)
                End If
                'File Path 
                Dim strPageName As String = "Page_" + Format(intCurrPageNo, "0000") + ".png"
                ' The name comes from the shared counter, e.g. intCurrPageNo 7 gives
                ' Page_0007.png; it is reused for the 108 dpi file and as the dictionary key.
                strFilePath = strFilePath + "\" + strPageName
                'add no of pages
                objPDFConverter.SetBitmapDimensions(s300Width, s300Height)

                ' CreateImage opens the output file, RenderPage draws page p into it and
                ' CloseImage finishes it; each failure path closes the converter and returns -1.
                If objPDFConverter.CreateImage(strFilePath) = False Then
                    objPDFConverter.CloseImage()
                    objPDFConverter.Close()

                    strErrorDesc = "Could not create Image File " & strFilePath
                    Return -1
                End If

                Try
                    'Render PDF Pages into Image
                    objPDFConverter.RenderPage(p)
                    objPDFConverter.CloseImage()


                Catch ex As Exception

                    objPDFConverter.CloseImage()
                    objPDFConverter.Close()

                    strErrorDesc = "Could not create Image File " & strFilePath
                    Return -1

                End Try

                'Geting Height Width(DPI of Images)
                Dim objImage As Bitmap = New Bitmap(strFilePath)

                ' Resolution is read back from the written PNG and stored on the page record, with
                ' fixed values if it cannot be read.
                Dim dpi300Y As Double
                Dim dpi300X As Double

                Try
                    dpi300Y = Convert.ToDouble(objImage.VerticalResolution)
                    dpi300X = Convert.ToDouble(objImage.HorizontalResolution)


                Catch ex As Exception

                    dpi300Y = 303.809
                    dpi300X = 303.809

                Finally

                    ' Disposing the bitmap releases the lock GDI+ holds on the file, so the upload
                    ' thread can read it.
                    objImage.Dispose()
                    objImage = Nothing

                End Try

                'ManageOne  Document Create Image 108 DPI
                Dim str108FilePath As String = String.Concat(New FileInfo(strFilePath).DirectoryName, "\108Dpi\", New System.IO.FileInfo(strFilePath).Name)
                ' Second render of the same page into the 108Dpi subfolder, in grayscale at the
                ' 108 dpi size worked out above.
                objPDFConverter.DPI = 108
                objPDFConverter.BitsPerPixel = 5

                'Create 108Dpi Directory If Not Exist
                If Directory.Exists(String.Concat(New System.IO.FileInfo(strFilePath).DirectoryName, "\108Dpi")) = False Then
                    Directory.CreateDirectory(String.Concat(New System.IO.FileInfo(strFilePath).DirectoryName, "\108Dpi"))
                End If

                objPDFConverter.ColorSpace = Pdf2Img.ColorSpace.Grayscale

                objPDFConverter.RotateMode = Pdf2Img.RotateMode.ByDocument
                objPDFConverter.Options = 130

                objPDFConverter.SetBitmapDimensions(s108Width, s108Height)

                'Create 108DPI Image
                If objPDFConverter.CreateImage(str108FilePath) = False Then
                    objPDFConverter.CloseImage()
                    objPDFConverter.Close()
                    strErrorDesc = "Could not create Image File " & str108FilePath
                    Return -1
                End If

                Try
                    objPDFConverter.RenderPage(p)
                    objPDFConverter.CloseImage()

                Catch ex As Exception

                    objPDFConverter.CloseImage()
                    objPDFConverter.Close()

                    strErrorDesc = "Could not create Image File " & str108FilePath
                    Return -1

                End Try

                System.Windows.Forms.Application.DoEvents()


                ' The counter moves only after both images exist, so the next page, even from the
                ' next file, gets the next name.
                intCurrPageNo = intCurrPageNo + 1
                pgbProcessed.Value1 = pgbProcessed.Value1 + 1
                lblProcessed.Text = "(" & pgbProcessed.Value1 & " of " & intTotalPages & ")"
                System.Windows.Forms.Application.DoEvents()

                ' The flag passed to Page is True only for the last page of the file.
                blnPageDeleted = (p = objFileDetail.NoOfPages)

                Dim objPage As New Page(objFileDetail.ApplicationID, strPageName, True, objFileDetail.FileName, strFilePath, blnPageDeleted)
                objPage.PageWidth300dpi = s300Width
                objPage.PageHeight300dpi = s300Height

                objPage.Page300XDPI = dpi300X
                objPage.Page300YDPI = dpi300Y

                objPage.PageWidth108dpi = s108Width
                objPage.PageHeight108dpi = s108Height

                objFileDetail.Pages.Add(objPage)

                ' The 108 dpi record must be in the dictionary before the thread starts, since
                ' UploadPage looks it up by name. A repeated page name would make Add throw.
                Dim objPage108 As New AlriDorNew.Page(objFileDetail.ApplicationID, strPageName, True, objFileDetail.FileName, str108FilePath, blnPageDeleted)
                SyncLock PagesToUpload108DPI
                    PagesToUpload108DPI.Add(strPageName, objPage108)
                End SyncLock

                ' The worker takes the page and its file as one Object array.
                Dim paramArr(2) As Object
                paramArr(0) = objPage
                paramArr(1) = objFileDetail

                ' One thread per page, so uploads overlap with the conversion of later pages; the
                ' name packs progress values for diagnostics.
                Dim t As New Thread(AddressOf UploadPage)
                t.Name = "UploadPage ||" & pgbProcessed.Value1.ToString() & "||" & objFileDetail.ApplicationID & "||" & p & "||" & objFileDetail.FileName & "||" & intCurrPageNo & "||" & pgbUploaded.Value1

                t.Start(paramArr)

                System.Windows.Forms.Application.DoEvents()

            Next

            ' Marked converted only after every page of the file has been rendered and queued.
            objFileDetail.IsConverted = True

        Catch ex As Exception

            ' Turns the converter's error code into a readable message in strErrorDesc.
            If objPDFConverter.ErrorCode = Pdftools.Pdf2Img.Error.FileLoadCorrupted Then
                strErrorDesc = "The file is corrupt and cannot be repaired."
                Return -1
            ElseIf (objPDFConverter.ErrorCode = Pdftools.Pdf2Img.Error.FileLoadPassword) Then
                strErrorDesc = "Password Protected Pdf File"
                Return -1
            ElseIf (objPDFConverter.ErrorCode = Pdftools.Pdf2Img.Error.FileLoadUnknown) Then
                strErrorDesc = "Unknown fatal error"
                Return -1

            ElseIf (objPDFConverter.ErrorCode = Pdftools.Pdf2Img.Error.FileOpen) Then
                strErrorDesc = "The file couldn't be opened"
                Return -1
            ElseIf (objPDFConverter.ErrorCode = Pdftools.Pdf2Img.Error.FileCreate) Then
                strErrorDesc = "The file couldn't be created."
                Return -1
            ElseIf (objPDFConverter.ErrorCode = Pdftools.Pdf2Img.Error.FileSeek) Then
                strErrorDesc = "The read / write position pointer couldn't be set."
                Return -1
            ElseIf (objPDFConverter.ErrorCode = Pdftools.Pdf2Img.Error.FileLoadHeader) Then
                strErrorDesc = "The PDF header was not found."
                Return -1
            ElseIf (objPDFConverter.ErrorCode = Pdftools.Pdf2Img.Error.FileLoadEOF) Then
                strErrorDesc = "The PDF end of file mark was not found."
                Return -1
            ElseIf (objPDFConverter.ErrorCode = Pdftools.Pdf2Img.Error.FileLoadXRef) Then
                strErrorDesc = "The xref table contains an error."
                Return -1

            ElseIf (objPDFConverter.ErrorCode = Pdftools.Pdf2Img.Error.FileLoadTrailer) Then
                strErrorDesc = "The trailer dictionary is missing or invalid."
                Return -1

            ElseIf (objPDFConverter.ErrorCode = Pdftools.Pdf2Img.Error.FileLoadRoot) Then
                strErrorDesc = "The root object was not found."
                Return -1

            End If

            strErrorDesc = ex.Message & "Pdf to Png1"
            objPDFConverter.CloseImage()
            objPDFConverter.Close()
            PDFToPNG = -1
        Finally
            ' Runs on every exit path, including the early Return -1 branches.
            objPDFConverter.CloseImage()
            objPDFConverter.Close()
            objPDFConverter = Nothing
        End Try
        Return 0

    End Function

    ''' <summary>
    ''' Saves each TIFF frame as its own LZW-compressed TIFF, writes a resampled 108 dpi copy to the
    ''' 108Images subfolder, records the page sizes and starts an upload thread per page. After each
    ''' page it checks that the server URL is reachable.
    ''' </summary>
    Private Function SplittTif(ByVal objFileDetail As AlriDorNew.FileDetails) As Integer

        Dim objTiffImage As TiffImage
        Dim objEncoder As Encoder
        Dim objImage As System.Drawing.Image
        Dim objDimension As FrameDimension
        Dim objGuid As System.Guid

        Dim blnPageDeleted As Boolean
        Dim intCurrPageIndex As Integer

        Dim fullResolutionImage As Bitmap
        Dim lowResolutionImage As Bitmap

        Dim objEncoderParameters As EncoderParameters
        Dim Info As ImageCodecInfo

        Try
            'Get filename for new file
            objTiffImage = New TiffImage(objFileDetail.FileLocalPath)
            objImage = objTiffImage.Image
            ' The first frame dimension of the image is used to step through its pages by index.
            objGuid = objImage.FrameDimensionsList(0)
            objDimension = New FrameDimension(objGuid)
            objEncoder = System.Drawing.Imaging.Encoder.Compression
            intCurrPageIndex = 0
            'Loop through the images and save them to disk
            For intCnt As Integer = 1 To objFileDetail.NoOfPages

                ' Selecting the frame decides which page the Save call below writes.
                objImage.SelectActiveFrame(objDimension, intCurrPageIndex)

                objEncoderParameters = New EncoderParameters(1)
                objEncoderParameters.Param(0) = New EncoderParameter(objEncoder, EncoderValue.CompressionLZW)
                Info = GetEncoderInfo("image/tiff")

                Dim strFilePath As String = _OutFolderPath & "\" & objFileDetail.ApplicationID

                If Directory.Exists(strFilePath) = False Then
                    Directory.CreateDirectory(strFilePath)
                End If

                Dim strPageName As String = "Page_" + Format(intCurrPageNo, "0000") + ".tif"

                strFilePath = strFilePath + "\" + strPageName
                ' Save writes only the active frame, giving a single-page TIFF per source page.
                objImage.Save(strFilePath, Info, objEncoderParameters)

                Dim strFile108Path As String = "108Images"
                Dim str108DirectoryPath As String = _OutFolderPath & "\" & objFileDetail.ApplicationID & "\" & strFile108Path

                If Directory.Exists(str108DirectoryPath) = False Then
                    Directory.CreateDirectory(str108DirectoryPath)
                End If

                System.Windows.Forms.Application.DoEvents()

                intCurrPageIndex = intCurrPageIndex + 1
                intCurrPageNo = intCurrPageNo + 1
                pgbProcessed.Value1 = pgbProcessed.Value1 + 1
                lblProcessed.Text = "(" & pgbProcessed.Value1 & " of " & intTotalPages & ")"
                System.Windows.Forms.Application.DoEvents()

                ' The flag passed to Page is True only for the last frame of the file.
                blnPageDeleted = (intCnt = objFileDetail.NoOfPages)

                Dim objPage As New Page(objFileDetail.ApplicationID, strPageName, True, objFileDetail.FileName, strFilePath, blnPageDeleted)

                ' The saved frame is reopened to read its pixel size and resolution, from which
                ' the 300 and 108 dpi sizes are derived.
                Dim objImageLocalThumb = System.Drawing.Image.FromFile(strFilePath)

                Dim intLocalThumbWidth300 As Integer = 0
                Dim intLocalThumbHeight300 As Integer = 0
                Dim intLocalThumbWidth108 As Integer = 0
                Dim intLocalThumbHeight108 As Integer = 0

                ' Converting purpose
                Dim floatNo As Single

                '**********For 300 DPI*******************

                floatNo = objImageLocalThumb.Height / objImageLocalThumb.VerticalResolution * 300

                ' Size in inches scaled to the target dpi; a frame 2000 pixels high at 200 dpi
                ' gives 2000 / 200 * 300 = 3000 and 2000 / 200 * 108 = 1080, rounded to Integer.
                intLocalThumbHeight300 = CSng(floatNo.ToString)

                floatNo = objImageLocalThumb.Width / objImageLocalThumb.HorizontalResolution * 300

                intLocalThumbWidth300 = CSng(floatNo.ToString)

                '**********For 108 DPI*******************

                floatNo = objImageLocalThumb.Height / objImageLocalThumb.VerticalResolution * 108

                intLocalThumbHeight108 = CSng(floatNo.ToString)

                floatNo = objImageLocalThumb.Width / objImageLocalThumb.HorizontalResolution * 108

                intLocalThumbWidth108 = CSng(floatNo.ToString)
                objImageLocalThumb.Dispose()

                fullResolutionImage = CType(Bitmap.FromFile(strFilePath), System.Drawing.Bitmap)
                ' The full-size frame is scaled to the 108 dpi pixel size and tagged with 108 dpi;
                ' the caller disposes both bitmaps.
                lowResolutionImage = ProducedTiffBitmap(fullResolutionImage, intLocalThumbWidth108, intLocalThumbHeight108, 108)

                fullResolutionImage.Dispose()
                fullResolutionImage = Nothing

                str108DirectoryPath = str108DirectoryPath & "\" & strPageName

                lowResolutionImage.Save(str108DirectoryPath, System.Drawing.Imaging.ImageFormat.Tiff)

                lowResolutionImage.Dispose()
                lowResolutionImage = Nothing

                ' The 300 dpi fields hold the size scaled to 300 dpi, and XDPI and YDPI are set to
                ' 300 whatever the source resolution.
                objPage.PageWidth300dpi = intLocalThumbWidth300
                objPage.PageHeight300dpi = intLocalThumbHeight300

                'Change DPI

                objPage.Page300XDPI = 300
                objPage.Page300YDPI = 300

                objPage.PageWidth108dpi = intLocalThumbWidth108
                objPage.PageHeight108dpi = intLocalThumbHeight108

                objFileDetail.Pages.Add(objPage)

                Dim objPage108 As New AlriDorNew.Page(objFileDetail.ApplicationID, strPageName, True, objFileDetail.FileName, str108DirectoryPath, blnPageDeleted)
                ' Registered before the thread starts so UploadPage can find the 108 dpi record.
                SyncLock PagesToUpload108DPI
                    PagesToUpload108DPI.Add(strPageName, objPage108)
                End SyncLock

                Dim paramArr(2) As Object
                paramArr(0) = objPage
                paramArr(1) = objFileDetail

                Dim t1 As New Thread(AddressOf UploadPage)
                t1.Name = "UploadPage ||" & pgbProcessed.Value1.ToString() & "||" & objFileDetail.ApplicationID & "||" & intCnt & "||" & objFileDetail.FileName & "||" & intCurrPageNo & "||" & pgbUploaded.Value1
                t1.Start(paramArr)

                ' If the server URL is not valid, the loop either waits with DoEvents until it is,
                ' when NetworkFailedWindowDisplay is True, or stops with -1, leaving the remaining
                ' frames unconverted.
                If CommonFnct.IsValidUrl() = False Then

                    If (NetworkFailedWindowDisplay = True) Then

                        While CommonFnct.IsValidUrl() = False

                            System.Windows.Forms.Application.DoEvents()
                        End While

                    Else
                        Return -1
                    End If
                End If

            Next

            objFileDetail.IsConverted = True

        Catch ex As Exception
            ' The error text is recorded and the rest of the file's frames are not processed.
            strErrorDesc = ex.Message + " Tif Conversion"
            SplittTif = -1
        End Try
        Return 0
    End Function


    ''' <summary>
    ''' Writes a small progress XML file into the application's folder and, beside it, a
    ''' binary-serialized copy of the FileDetails object. Any failure is swallowed, so the caller
    ''' gets no signal.
    ''' </summary>
    Private Sub CreateXMLFile(ByVal intTotalUploadedPages As Integer, ByVal XmlFilename As String, ByVal intPageNo As Integer, ByVal strCurrentFileName As String, objFileDetail As AlriDorNew.FileDetails, intCurrentPageNo As Integer, intUploadedPages As Integer, ApplicationID As String)
        Try
            'Create a new file
            Dim settings As XmlWriterSettings = New XmlWriterSettings()
            settings.Indent = True
            Dim XmlFile As String = _OutFolderPath & "\" & ApplicationID

            If Directory.Exists(XmlFile) = False Then
                Directory.CreateDirectory(XmlFile)
            End If
            'Delete file if exist

            If System.IO.File.Exists(XmlFile & "\" & XmlFilename) Then
                System.IO.File.Delete(XmlFile & "\" & XmlFilename)
            End If

            Using writer As XmlWriter = XmlWriter.Create(XmlFile & "\" & XmlFilename, settings)

                writer.WriteStartDocument()
                writer.WriteStartElement("GalleVikUpload")

                writer.WriteElementString("Upload", "ReUploading")

                writer.WriteElementString("intTotalUploadedPages", intTotalUploadedPages)
                writer.WriteElementString("UpdateDatatime", DateTime.Now.ToString())
                writer.WriteElementString("intPageNo", intPageNo)
                writer.WriteElementString("strCurrentFileName", strCurrentFileName)
                writer.WriteElementString("intCurrentPageNo", intCurrentPageNo)
                writer.WriteElementString("intUploadedPages", intUploadedPages)

                writer.WriteEndElement()
                writer.WriteEndDocument()

                Dim binaryFormater As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                Dim memStream As New System.IO.MemoryStream
                ' The FileDetails object is serialized with BinaryFormatter into memory, so its
                ' type must be serializable or this throws into the empty Catch.
                binaryFormater.Serialize(memStream, objFileDetail)

                ' The .bin name joins the application ID and the source file name without
                ' extension, e.g. ID 12 and scan.pdf give 12_scan.bin.
                My.Computer.FileSystem.WriteAllBytes(XmlFile & "\" & objFileDetail.ApplicationID.ToString + "_" + Path.GetFileNameWithoutExtension(objFileDetail.FileName) + ".bin", _
                                                     memStream.GetBuffer(), False)


            End Using
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Scales the image to the given pixel size and sets its resolution metadata; a failure in
    ''' SetResolution is ignored and the scaled bitmap is still returned for the caller to dispose.
    ''' </summary>
    Private Function ProducedTiffBitmap(ByVal bmpOriginalimage As Bitmap, ByVal intWidth As Integer, ByVal intHeight As Integer, ByVal intResolution As Integer) As Bitmap
        Dim bmpTemp As New Bitmap(bmpOriginalimage, intWidth, intHeight)
        Try
            bmpTemp.SetResolution(intResolution, intResolution)

        Catch ex As Exception

        Finally
        End Try
        Return bmpTemp
    End Function

    ''' <summary>
    ''' Linear search of the installed GDI+ encoders by MIME type; throws when none matches, which
    ''' ends the TIFF conversion through its Catch.
    ''' </summary>
    Private Function GetEncoderInfo(ByVal mimeType As String) As ImageCodecInfo
        Dim j As Integer
        Dim Encoders() As ImageCodecInfo

        Encoders = ImageCodecInfo.GetImageEncoders

        For j = 0 To Encoders.Length - 1
            If Encoders(j).MimeType = mimeType Then
                Return Encoders(j)
            End If
        Next j
        Throw New Exception(mimeType & " mime type not found in ImageCodecInfo")
    End Function

    'This thread is used for uploading page on the server

    Private Sub UploadPage(objObject As Object)
        ' Uploads the 300 dpi page, then its 108 dpi record, marks the page uploaded and reports
        ' to the UI. If either upload throws, the page is not counted, so the uploaded total
        ' cannot reach the maximum in this run.
        Try
            Dim objPage As Page
            Dim objFileDetail As AlriDorNew.FileDetails

            If Not objObject Is Nothing Then
                ' The argument is the Object array built by the conversion methods: index 0 the
                ' page, index 1 its file.
                objPage = objObject(0)
                objFileDetail = objObject(1)

                objAddInSupport.UploadPageOnServer(_EmailDomain, objPage)
                Dim objPage108 As AlriDorNew.Page
                SyncLock PagesToUpload108DPI
                    ' Item throws if the name is missing, which the callers prevent by adding the
                    ' record before starting this thread.
                    objPage108 = PagesToUpload108DPI.Item(objPage.PageName)
                End SyncLock
                objAddInSupport.Upload108DpiPage(_EmailDomain, objPage108)


                objPage.IsUploaded = True

                ' Invoke blocks this worker until ShowProgress has run on the UI thread, so
                ' progress updates are never concurrent.
                Me.Invoke(New ShowProgressDelegate(AddressOf ShowProgress), objPage)
            End If

        Catch ex As Exception
            ' The message box is shown from the worker thread, not the UI thread.
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the network-wait flag before closing, so a TIFF conversion loop that is still running
    ''' returns instead of waiting.
    ''' </summary>
    Private Sub CloseWindow()

        NetworkFailedWindowDisplay = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Called from ShowProgress once every page has been uploaded.
    ''' </summary>
    Private Sub UpdatePagestoDB(ByVal objLoanApplication As LoanApplication, ByVal blnIsResubmitted As Boolean)

        Try
            ' Any failure here is passed on to the caller, so the local images are kept and the
            ' form stays open.
            objAddInSupport.UpdatePagesToDB(objLoanApplication, blnIsResubmitted)

        Catch ex As Exception
            Throw
        End Try


    End Sub

    ''' <summary>
    ''' Runs on the UI thread for each finished upload, advances the uploaded bar, and finishes the
    ''' run when the count reaches the total.
    ''' </summary>
    Private Sub ShowProgress(objPage As Page)
        If objPage.IsUploaded Then
            pgbUploaded.Value1 = pgbUploaded.Value1 + 1
        End If
        lblUploaded.Text = "(" & pgbUploaded.Value1 & " of " & intTotalPages & ")"
        System.Windows.Forms.Application.DoEvents()

        ' _PagesUpdated is set only after the database update succeeds, so a failed update leaves
        ' the flag False and the images in place.
        If (pgbUploaded.Value1 = pgbUploaded.Maximum And _PagesUpdated = False) Then
            UpdatePagestoDB(LoanApplication, blnIsResubmitted)
            _PagesUpdated = True
            Try


                ' Removes the application's whole local image folder, including the 108 dpi
                ' subfolders; a failed delete is ignored and the form still closes.
                System.IO.Directory.Delete(_OutFolderPath & "\" & LoanApplication.ApplicationID, True)
            Catch ex As Exception

            End Try
            Me.Close()
        End If
    End Sub

End Class

' Lets the user attach PDF and TIFF files to an existing loan application and upload them through
' the add-in web service. On load, the service returns a data set: table 0 fills the labels and
' the status fields, table 1 lists files already stored, and table 2 lists remembered folders,
' which become split-button menu items. Each file picked through Browse or a folder item goes
' through CheckDuplicateFileCount to get a suffix number, and the two-argument AddFileToList then
' adds both a list row with a remove link and a FileDetails entry in ocFiles. LinkLabel_Click
' removes the row and the matching entry. On submit, each entry is sent in 1 MB chunks, followed
' by its details, the new file count and a submission call.
Imports AlriDorNew
Imports System.IO
Imports System.Collections.ObjectModel
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Data

Public Class frmAddNewDocs
    ''' <summary>
    ''' Created in Load from the first row of table 0. Its ApplicationID is stamped on every
    ''' FileDetails and passed to every web-service call on submit.
    ''' </summary>
    Dim _LoanApplication As LoanApplication
    Public EmailDomain As String
    ''' <summary>
    ''' Key passed to GetLoanApplicationInfo. It is set by the constructor and read when the form
    ''' loads.
    ''' </summary>
    Private SPLBFILEID As String
    Private intSelectedIndex As Integer
    ''' <summary>
    ''' Files queued for upload. Each entry holds the name it will be stored under, including any _N
    ''' suffix, and the original local path it is read from.
    ''' </summary>
    Private ocFiles As ObservableCollection(Of FileDetails) = New ObservableCollection(Of FileDetails)
    Private toolTip1 As New System.Windows.Forms.ToolTip()
    ''' <summary>
    ''' Read from table 0 in Load. btnSubmit_Click refuses to upload when verification is 1 and
    ''' status is 1, 2, 3 or 7.
    ''' </summary>
    Private intverification, intStatus As Integer
    ''' <summary>
    ''' Table 1 of the load data set, whose "filename" column names the files already stored. It
    ''' feeds duplicate counting and the total sent to UpdateApplicationFileCount.
    ''' </summary>
    Private dtFileInfo As DataTable
    Dim CommonFnct As New CommonFunction

#Region "Events"
    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="strSPLBFILEID"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal strSPLBFILEID As String)

        InitializeComponent()
        ' Only stored here, because the web-service lookup happens in the Load handler, which runs
        ' after construction.
        SPLBFILEID = strSPLBFILEID


    End Sub

    ''' <summary>
    ''' Gets the application information
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmAddNewDocs_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        'Intializing the ThisAddIn.dragTriggered property to false.
        Globals.ThisAddIn.dragTriggered = False

        Dim dsApplication As DataSet
        Dim ws = Add_Ins_Helper.AddInsSupport.GetInstance(ApplicationSettings.LoadWSUrl)
        Try
            ' The data set is expected to hold at least three tables (0 application row, 1 stored
            ' files, 2 remembered folders); a missing table throws into the outer handler.
            dsApplication = ws.GetLoanApplicationInfo(SPLBFILEID)
            dtFileInfo = dsApplication.Tables(1)
            _LoanApplication = New LoanApplication

            ' If a field is missing here, the error is passed to the outer handler and the folder
            ' menu below is not built.
            Try
                ' Every value is read from the first row only, so an empty table 0 throws here.
                _LoanApplication.ApplicationID = dsApplication.Tables(0).Rows(0)("ApplicationID")
                _LoanApplication.ApplicationNo = dsApplication.Tables(0).Rows(0)("applicationno")
                _LoanApplication.LoanID = dsApplication.Tables(0).Rows(0)("LoanID")
                _LoanApplication.BFirstName = dsApplication.Tables(0).Rows(0)("BorrowerFirstName")
                _LoanApplication.BLastName = dsApplication.Tables(0).Rows(0)("BorrowerLastName")
                _LoanApplication.Pages = dsApplication.Tables(0).Rows(0)("PageCount")
                EmailDomain = dsApplication.Tables(0).Rows(0)("EmailDomain")
                lblApplicationID.Text = _LoanApplication.ApplicationNo
                lblLoanID.Text = _LoanApplication.LoanID
                lblBorrowerName.Text = _LoanApplication.BFirstName & " " & _LoanApplication.BLastName
                intverification = dsApplication.Tables(0).Rows(0)("verification")
                intStatus = dsApplication.Tables(0).Rows(0)("statusid")
                ' Places the file list 45 pixels below the split button.
                ListViewEx1.Location = New Point(sbtnPaths.Location.X, sbtnPaths.Location.Y + 45)

            Catch ex As Exception
                Throw
            End Try

            ' The menu is built with "Browse" first, followed by one item per remembered folder.
            sbtnPaths.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren
            Dim firstLoadMenu As New Telerik.WinControls.UI.RadMenuItem
            firstLoadMenu.Text = "Browse"
            AddHandler firstLoadMenu.Click, AddressOf btnBrowse_Click
            sbtnPaths.Items.Add(firstLoadMenu)

            Dim strPath As String
            For Each dr As DataRow In dsApplication.Tables(2).Rows
                strPath = dr.Item("FilePath")
                Dim radMenu As New Telerik.WinControls.UI.RadMenuItem
                radMenu.Text = strPath
                AddHandler radMenu.Click, AddressOf radMenuItemClick
                sbtnPaths.Items.Add(radMenu)
            Next
            ' Browse is the default, so clicking the button's main part opens the plain dialog
            ' until a folder item is used successfully.
            sbtnPaths.DefaultItem = firstLoadMenu

        Catch ex As Exception
            ' Connectivity is checked first; if it fails, the network window is shown and the
            ' error is neither logged nor displayed.
            If CommonFnct.IsValidUrl() = False Then
                CommonFnct.NetworkFailedWindow()
                Exit Sub
            End If
            ' Online Error Log
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Handles the files selected from remembered folder list.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub radMenuItemClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim dialog1 As New OpenFileDialog
        Dim fileNames() As String = Nothing
        With dialog1
            ' The clicked menu item's text is the folder path, so the dialog opens in that folder.
            .InitialDirectory = DirectCast(TryCast(sender, Telerik.WinControls.UI.RadMenuItem), Telerik.WinControls.RadItem).Text

            .Filter = "Files(*.pdf;*.tif;*.tiff)|*.pdf;*.tif;*.tiff"
            .FilterIndex = 1
            .Title = "Select Image Documents"
            .Multiselect = True
        End With
        If dialog1.ShowDialog() = DialogResult.OK Then
            fileNames = dialog1.FileNames
            ' Shows the chosen folder on the button; btnBrowse_Click later reads sbtnPaths.Text as
            ' its starting folder.
            sbtnPaths.Text = DirectCast(TryCast(sender, Telerik.WinControls.UI.RadMenuItem), Telerik.WinControls.RadItem).Text
        End If
        If Not (fileNames Is Nothing) Then
            For Each item In fileNames
                ' A nonzero count means the name already exists among stored or listed files. If
                ' the user confirms, the count becomes the suffix, so a second "deed.pdf" is
                ' queued as "deed_1.pdf".
                Dim FileExistsCount As Integer = CheckDuplicateFileCount(item)
                If (FileExistsCount <> 0) Then
                    Dim prompt As New AddDocMessage("File with name '" + Path.GetFileName(item) + "'  has already been added.!Do you want to continue adding this file?", 1)
                    Dim result1 As DialogResult = prompt.ShowDialog()
                    If (prompt.Result() = "Yes") Then
                        AddFileToList(item, FileExistsCount)
                        ' Makes this folder the button's default item, so the next click on the
                        ' main part reopens the same folder.
                        sbtnPaths.DefaultItem = TryCast(sender, Telerik.WinControls.UI.RadMenuItem)
                    End If
                Else
                    AddFileToList(item, 0)
                    sbtnPaths.DefaultItem = TryCast(sender, Telerik.WinControls.UI.RadMenuItem)

                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' This overload adds only the list row and its remove link; it creates no ocFiles entry, so a
    ''' row added this way is not uploaded on submit.
    ''' </summary>
    Public Sub AddFileToList(ByVal strFileName As String)
        Dim assm = System.Reflection.Assembly.GetExecutingAssembly()
        Dim stream As System.IO.Stream = assm.GetManifestResourceStream("MortgageAddIns.Remove.png")
        Dim bm As New Bitmap(stream)
        Dim litem As ListViewItem = New ListViewItem(strFileName)
        Dim myLinkLabel As New LinkLabel() With {.Font = Me.Font, .Image = bm}
        AddHandler myLinkLabel.Click, AddressOf LinkLabel_Click
        ListViewEx1.Items.Add(litem)
        ' Embeds the link in column 1 of the row just added. The Tag set below lets
        ' LinkLabel_Click find that row.
        ListViewEx1.AddEmbeddedControl(myLinkLabel, 1, ListViewEx1.Items.Count - 1)
        myLinkLabel.Tag = litem
    End Sub


    ''' <summary>
    ''' Removes the file from the listview
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub LinkLabel_Click(ByVal sender As Object, ByVal e As EventArgs)


            Dim itm As ListViewItem
            ' The link's Tag is the row it was embedded beside.
            itm = DirectCast((TryCast(sender, LinkLabel).Tag), ListViewItem)
            ListViewEx1.Items.Remove(itm)

            ' ListViewItem.ToString returns "ListViewItem: {text}", so the extension comes out
            ' with a trailing brace. For example, "C:\Docs\deed_1.pdf" gives name "deed_1" and
            ' extension ".pdf}", which is cleaned to "pdf" to match the stored name "deed_1.pdf".
            Dim FileName As String = Path.GetFileNameWithoutExtension(itm.ToString)
            Dim Extn As String = Path.GetExtension(itm.ToString)
            Extn = Extn.Replace(".", "").Replace("}", "")

            ' Only the first entry with that stored name is removed. If none matches,
            ' FirstOrDefault yields Nothing and Remove leaves the collection unchanged.
            Dim deleted = ocFiles.FirstOrDefault(Function(x) x.FileName = (FileName & "." & Extn))
            ocFiles.Remove(deleted)


    End Sub

    ''' <summary>
    ''' Gets the files selected by user
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim dialog1 As New OpenFileDialog
        Dim fileNames() As String = Nothing
        If Not (sbtnPaths.Text = "Browse") Then
            dialog1.InitialDirectory = sbtnPaths.Text
        End If
        If Not (sbtnPaths.Text = "File Paths") Then
            dialog1.InitialDirectory = sbtnPaths.Text
        End If

        With dialog1
            .Filter = "Files(*.pdf;*.tif;*.tiff)|*.pdf;*.tif;*.tiff"
            .FilterIndex = 1
            .Title = "Select Image Documents"
            .Multiselect = True
            ' RestoreDirectory puts the process's current directory back after the dialog closes.
            .RestoreDirectory = True

        End With
        If dialog1.ShowDialog() = DialogResult.OK Then
            fileNames = dialog1.FileNames
        End If

        If Not (fileNames Is Nothing) Then
            ' Same duplicate handling as the folder menu items, except that the default item is
            ' left unchanged.
            For Each item In fileNames
                Dim FileExistsCount As Integer = CheckDuplicateFileCount(item)
                If (FileExistsCount <> 0) Then
                    Dim prompt As New AddDocMessage("File with name '" + Path.GetFileName(item) + "'  has already been added.!Do you want to continue adding this file?", 1)
                    Dim result1 As DialogResult = prompt.ShowDialog()
                    If (prompt.Result() = "Yes") Then
                        AddFileToList(item, FileExistsCount)
                    End If
                Else
                    AddFileToList(item, 0)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' DuplicateCount arrives as a string: CDbl tests it for zero, and it is otherwise joined in as
    ''' the suffix. For example, "C:\Docs\deed.pdf" with count 2 gives list text
    ''' "C:\Docs\deed_2.pdf" and stored name "deed_2.pdf", while FileLocalPath stays the original
    ''' path.
    ''' </summary>
    Public Sub AddFileToList(ByVal strFileName As String, DuplicateCount As String)

        Dim CompleteFileName As String

        Dim assm = System.Reflection.Assembly.GetExecutingAssembly()
        Dim stream As System.IO.Stream = assm.GetManifestResourceStream("MortgageAddIns.Remove.png")
        Dim bm As New Bitmap(stream)

        Dim myLinkLabel As New LinkLabel() With {.Font = Me.Font, .Image = bm}
        AddHandler myLinkLabel.Click, AddressOf LinkLabel_Click


        Dim FileType As String = Path.GetExtension(strFileName)
        Dim Extn As String = FileType.Replace(".", "")
        Dim FileNameWithoutExt As String = Path.GetFileNameWithoutExtension(strFileName)
        Dim DirectoryPath As String = Path.GetDirectoryName(strFileName)

        ' Adds a trailing backslash unless one is already there, as with a drive root such as
        ' "C:\".
        If (DirectoryPath.Length - 1) = DirectoryPath.LastIndexOf("\") Then
            DirectoryPath = DirectoryPath
        Else
            DirectoryPath &= "\"
        End If

        Dim Filelength As Long = Nothing
        ' Opened with FileShare.ReadWrite, so a file held open elsewhere can still be measured. A
        ' file that cannot be opened throws out of this method before any row or entry is added.
        Using fs As New FileStream(strFileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Filelength = fs.Length
        End Using

        Dim ListItem As ListViewItem
        If (CDbl(DuplicateCount) = 0) Then
            CompleteFileName = DirectoryPath + FileNameWithoutExt + "." + Extn
            ListItem = New ListViewItem(CompleteFileName)

            ListViewEx1.Items.Add(ListItem)
            ListViewEx1.AddEmbeddedControl(myLinkLabel, 1, ListViewEx1.Items.Count - 1)
            myLinkLabel.Tag = ListItem
            ' The stored name carries no suffix here, while the local path is always the file's
            ' real path.
            ocFiles.Add(New FileDetails(_LoanApplication.ApplicationID, FileNameWithoutExt & "." & Extn, Extn, Filelength, strFileName, DateTime.Now, True))
        Else
            CompleteFileName = DirectoryPath + FileNameWithoutExt + "_" + DuplicateCount + "." + Extn

            ListItem = New ListViewItem(CompleteFileName)

            ListViewEx1.Items.Add(ListItem)
            ListViewEx1.AddEmbeddedControl(myLinkLabel, 1, ListViewEx1.Items.Count - 1)
            myLinkLabel.Tag = ListItem

            ocFiles.Add(New FileDetails(_LoanApplication.ApplicationID, FileNameWithoutExt & "_" & DuplicateCount & "." & Extn, Extn, Filelength, strFileName, DateTime.Now, True))
        End If

    End Sub

    ''' <summary>
    ''' Returns how many times the same file with the same file name is in the listview
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckDuplicateFileCount(ByVal FileName As String) As Integer
        Dim LvFileName As String
        ' Returns the suffix number for a new file, counting matches against both stored files and
        ' listed rows. An exact name and extension match, ignoring case, adds 1, and a "name_N"
        ' match raises the count to at least N+1. For example, stored "deed.pdf" then
        ' "deed_1.pdf", with new file "deed.pdf", gives 1 and then max(1, 1+1) = 2.
        Dim FileNameWithoutExt As String = Path.GetFileNameWithoutExtension(FileName)
        Dim FileType As String = Path.GetExtension(FileName)
        Dim itemCount As Integer = 0

        If dtFileInfo IsNot Nothing Then
            For Each dr As DataRow In dtFileInfo.Rows
                Dim filePath As String = dr("filename")
                Dim dbfilename As String = Path.GetFileName(Path.GetFileName(filePath))
                Dim Type As String = Path.GetExtension(dbfilename)
                dbfilename = Path.GetFileNameWithoutExtension(dbfilename)

                If (FileNameWithoutExt.ToLower = dbfilename.ToLower) AndAlso (FileType.ToLower = Type.ToLower) Then
                    itemCount += 1
                Else
                    Dim nIndex As Int32 = dbfilename.LastIndexOf("_")
                    If nIndex > -1 Then
                        ' In this branch the base name is compared with case, while the extension
                        ' is compared without it. IsNumeric must pass before the suffix is used as
                        ' a number.
                        If FileNameWithoutExt = dbfilename.Substring(0, nIndex) AndAlso (FileType.ToLower = Type.ToLower) AndAlso IsNumeric(dbfilename.Substring(nIndex + 1)) Then
                            ' The suffix text converts to a number for the addition because
                            ' IsNumeric has already accepted it.
                            If dbfilename.Substring(nIndex + 1) + 1 > itemCount Then
                                itemCount = (dbfilename.Substring(nIndex + 1)) + 1
                            End If

                        End If

                    End If
                End If

            Next
        End If

        
            ' The same rules are applied to rows already in the list. Because those rows show
            ' suffixed names, files added earlier in this session raise the count too.
            For i As Integer = 0 To ListViewEx1.Items.Count - 1
                LvFileName = ListViewEx1.Items.Item(i).Text
                Dim lvFileType As String = Path.GetExtension(LvFileName)
                LvFileName = Path.GetFileNameWithoutExtension(LvFileName)
                If (FileNameWithoutExt.ToLower = LvFileName.ToLower) AndAlso (FileType.ToLower = lvFileType.ToLower) Then
                    itemCount += 1
                Else
                    Dim nIndex As Int32 = LvFileName.LastIndexOf("_")

                    ' If underscore exist then get the substring
                    If nIndex > -1 Then
                        If FileNameWithoutExt = LvFileName.Substring(0, nIndex) AndAlso (FileType.ToLower = lvFileType.ToLower) AndAlso IsNumeric(LvFileName.Substring(nIndex + 1)) Then
                            If LvFileName.Substring(nIndex + 1) + 1 > itemCount Then
                                itemCount = (LvFileName.Substring(nIndex + 1)) + 1
                            End If

                        End If

                    End If
                End If
            Next
        
        Return itemCount
    End Function


    ''' <summary>
    ''' Exits the form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Submits the application selected with the files on the server
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        ' These verification and status pairs mark an application as in process, and nothing is
        ' uploaded for them.
        If ((intverification = 1 AndAlso intStatus = 1) Or (intverification = 1 AndAlso intStatus = 2) Or (intverification = 1 AndAlso intStatus = 3)) Or (intverification = 1 AndAlso intStatus = 7) Then
            Dim obj As New AddDocMessage("This application is currently in process!", 2)
            Dim result1 As DialogResult = obj.ShowDialog()
        Else

            ' The form is hidden before uploading and shown again if nothing is submitted or the
            ' upload fails.
            Me.Visible = False
            Dim LatetestFiles As frmImageConUpload
            Try
                Me.Cursor = Cursors.WaitCursor
                ' With nothing queued, the form is shown again and the method exits; the Finally
                ' block still restores the cursor.
                If ocFiles.Count <> 0 Then

                Else
                    Me.Visible = True
                    MsgBox("Please select document to submit application.", MsgBoxStyle.Information, "GalleVik")

                    Exit Sub
                End If
                Me.Cursor = Cursors.WaitCursor

                Dim fileLocalPath As String
                Dim IsFirstChunk As Boolean

                Dim ws = Add_Ins_Helper.AddInsSupport.GetInstance(ApplicationSettings.LoadWSUrl)
                For Each saveFile As FileDetails In ocFiles    'Send file data to store till n-1 chunks, and last chunk with file info
                    fileLocalPath = saveFile.FileLocalPath
                    Dim objInfo As New System.IO.FileInfo(fileLocalPath)
                    Using objStream As New System.IO.FileStream(fileLocalPath, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)
                        Dim lngFileLength As Long = objStream.Length
                        ' For example, a file of 2621440 bytes gives 3 chunks, with the last one
                        ' 2621440 - 2 * 1048576 = 524288 bytes. An empty file gives 0 chunks, so
                        ' only UpdateFilesDetails is called for it.
                        Dim lngChunkSize As Long = 1 * 1024 * 1024
                        Dim intChunksCount As Integer = CInt(Math.Ceiling(lngFileLength / lngChunkSize))
                        Dim intLastChunk As Integer = CInt(lngFileLength - (intChunksCount - 1) * lngChunkSize)
                        Dim startPointer As Long, bytes() As Byte

                        For i As Integer = 1 To intChunksCount
                            If (i = intChunksCount) Then
                                startPointer = 0
                                ReDim bytes(intLastChunk)
                                ' True only on the first pass, which for a one-chunk file is also
                                ' the last chunk.
                                IsFirstChunk = i = 1
                                ' startPointer is an offset into the fresh buffer, not into the
                                ' file; successive reads continue from the stream's current
                                ' position.
                                objStream.Read(bytes, startPointer, intLastChunk)

                                ws.UploadFilesOnServer(_LoanApplication.ApplicationID, saveFile, bytes, IsFirstChunk)
                            Else
                                startPointer = 0
                                ReDim bytes(lngChunkSize)
                                IsFirstChunk = i = 1
                                objStream.Read(bytes, startPointer, lngChunkSize)
                                ws.UploadFilesOnServer(_LoanApplication.ApplicationID, saveFile, bytes, IsFirstChunk)
                            End If
                        Next


                        ' Runs once all chunks of this file have been sent.
                        ws.UpdateFilesDetails(_LoanApplication.ApplicationID, saveFile)
                    End Using
                Next

                Dim WebDAO = Add_Ins_Helper.AddInsSupport.GetInstance(ApplicationSettings.LoadWSUrl)
                ' The new total is the stored files plus the files queued in this session.
                WebDAO.UpdateApplicationFileCount(_LoanApplication.ApplicationID, dtFileInfo.Rows.Count + ocFiles.Count)

                ' Marks the submission as an edit and reports how many files were added.
                Dim objSPP As New SubmissionProcessParams()
                objSPP.IsEditOperation = True
                objSPP.FilesAddedCount = ocFiles.Count
                WebDAO.SubmissionProcess(_LoanApplication.ApplicationID, 5, 0, False, Add_Ins_Helper.TemplateDesignerData.intUserID, objSPP)

                Dim prompt As New AddDocMessage("      File(s) added successfully.", 2)
                Dim result1 As DialogResult = prompt.ShowDialog()
            Catch ex As Exception
                ' On any failure, the form is shown again, the error is logged and displayed, and
                ' ocFiles keeps its entries.
                Me.Visible = True
                ' Online Error Log
                CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
                MsgBox(ex.Message)
            Finally
                LatetestFiles = Nothing

                Me.Cursor = Cursors.Arrow

            End Try
        End If


    End Sub

#End Region

#Region "Methods"

#End Region

    Private Function IsFileExixts(ByVal NewFileName As String, ByVal Counter As String) As Integer
        Dim TotalItems As Integer = Counter - 1
        For i As Integer = 0 To TotalItems
            Dim ItmName As String = ListViewEx1.Items(i).ToString
            Dim FileNameWithoutExt As String = Path.GetFileNameWithoutExtension(ItmName)
        Next
    End Function
End Class

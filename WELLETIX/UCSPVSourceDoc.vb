' Shows one engagement page image in a scrollable user control and keeps its highlight and
' sticky-note overlays in step with the page's reference records. GoToPage loads the page image
' from the local cache and applies the stored rotation and skew. Zoom then scales the image and
' rebuilds one child control per reference in zoomed pixels; ZoomCorrection and
' ZoomCorrectionReverse convert between page units and pixels. Mouse handlers add new references
' or sticky notes at the click point, and drag handlers move them. Selection and resizing write
' positions back into the reference objects. Several instances can show pages at once: a primary
' view also updates shared template, panel and toolbar state in objRENVIVAN, and after edits the
' redraw and rotate helpers refresh every other view showing the same page.
Imports System.Drawing.Printing
Imports PVPLibrary
Imports PVPLibrary.RENVIVANReference
Imports System.Math
Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' Every instance reads and writes the shared objRENVIVAN state. Which branch of GoToPage an
''' instance runs is fixed by the primary flag passed to the constructor.
''' </summary>
Public Class UCSPVSourceDoc
    ' User control for displaying documents on pages.Also provides methods for different operations on documents.
    Public Event Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs)

    ''' <summary>
    ''' Count of pages whose deletion flags are not "Y", computed on Load and replaced by
    ''' UpdateMyNavigateCounter. NextPage and LastPage compare this count with the page array index.
    ''' </summary>
    Public intNoOfPages As Integer

    ''' <summary>
    ''' Page currently shown. Its reference array, rotation, size and review fields are read by the
    ''' drawing, zoom and selection code, so most members expect GoToPage to have run first.
    ''' </summary>
    Private objPage As PVPLibrary.RENVIVANPage
    ''' <summary>
    ''' Unscaled image of the current page after rotation and skew. Zoom always scales from this
    ''' copy rather than from the picture on screen, so repeated zooming does not compound
    ''' resampling.
    ''' </summary>
    Dim objImage As Image
    ''' <summary>
    ''' Zoom in percent, where 100 means one page unit per pixel. ZoomCorrectionReverse divides by
    ''' this value, so it has to stay above 0.
    ''' </summary>
    Public intCurrZoom As Integer = 100
    ''' <summary>
    ''' Set by DragOver once an overlay has moved, and cleared by DragDrop after the other views
    ''' showing this page have been redrawn.
    ''' </summary>
    Public blnIsRedrawRequired As Boolean = False
    ''' <summary>
    ''' Horizontal offset of PictureBox1 from SetSize. It is subtracted from the mouse X so that a
    ''' click on a centered image maps to image pixels.
    ''' </summary>
    Dim intLeftPosition As Integer
    ''' <summary>
    ''' Local folder of cached page images, passed to PageCaching when GetImage looks up a page.
    ''' </summary>
    Private strImageCachePath As String

    ''' <summary>
    ''' Unscaled image size, captured by Zoom just before scaling.
    ''' </summary>
    Dim intImageWidth As Integer = 0
    Dim intImageHeight As Integer = 0

    ''' <summary>
    ''' Cursor offset inside the dragged overlay, recorded on DragEnter so DragOver can keep the
    ''' grab point under the cursor.
    ''' </summary>
    Dim intDragPositionX As Integer = 0
    Dim intDragPositionY As Integer = 0
    ''' <summary>
    ''' Highlight made by the latest DrawReference call with blnIsNewAdded. The mouse handlers
    ''' forward resize events to it, and RemoveReference clears it when its control is disposed.
    ''' </summary>
    Public objNewHighlight As UCSPVHighlight

    ''' <summary>
    ''' The message window controls are built once and rebuilt by AddMessageWindowToSourceDoc after
    ''' the close handler has disposed them.
    ''' </summary>
    Dim txtMessageWindow As TextBox = New TextBox

    Dim objPictureClose As PictureBox = New PictureBox

    Dim lblMessageWindowHeaderLabel As Label = New Label

    ''' <summary>
    ''' Once true, Zoom stops re-adding the message window. GoToPage in the primary view resets this
    ''' flag on objRENVIVAN.objSD whenever it loads a page.
    ''' </summary>
    Public blnIsMessageWindowClosedByUser As Boolean = False

    ''' <summary>
    ''' True from the mouse-down that adds a highlight until the next mouse-up. While it is set,
    ''' mouse moves resize the new highlight.
    ''' </summary>
    Public blnResize As Boolean = False
    ''' <summary>
    ''' Set to True by AddReference and AddStickyNote when they create a reference.
    ''' </summary>
    Private blnNewReference As Boolean
    ''' <summary>
    ''' Reference of the overlay selected last. RemoveReference falls back to it when called without
    ''' an argument; removal sets it back to Nothing.
    ''' </summary>
    Private objSelReference As RENVIVANReference

    ''' <summary>
    ''' Reference array of the current page as last loaded by Zoom or RedrawReferences. The drawing
    ''' loops start at index 1, so slot 0 is never drawn.
    ''' </summary>
    Private arrReference() As RENVIVANReference

    ''' <summary>
    ''' Primary views drive the template, panel and toolbar state. Secondary views must be hosted in
    ''' a SourceDocImageViewerForVW form, whose page label and combos they update.
    ''' </summary>
    Private blnIsSourceDocPrimary As Boolean

    ''' <summary>
    ''' Index into objEngagement.arrRENVIVANPage of the page on screen. New references, message text
    ''' and the redraw and rotate helpers all use it to find the page.
    ''' </summary>
    Private intSourceDocCurPageIndex As Integer

    ''' <summary>
    ''' ID of the page on screen, set by GoToPage together with the index.
    ''' </summary>
    Private intSourceDocCurPageID As Integer

    ''' <summary>
    ''' The primary flag can only be given here, because IsSourceDocPrimary has no setter.
    ''' </summary>
    Public Sub New(ByVal IsPrimary As Boolean)
        MyBase.New()
        InitializeComponent()
        blnIsSourceDocPrimary = IsPrimary
    End Sub

    Public ReadOnly Property IsSourceDocPrimary() As Boolean
        Get
            Return blnIsSourceDocPrimary
        End Get
    End Property

    Public ReadOnly Property SourceDocCurPageIndex() As Integer
        Get
            Return intSourceDocCurPageIndex
        End Get
    End Property
    ''' <summary>
    ''' The setter changes only the stored ID. The page on screen and SourceDocCurPageIndex stay as
    ''' they are.
    ''' </summary>
    Public Property SourceDocCurPageID() As Integer
        Get
            Return intSourceDocCurPageID
        End Get
        Set(ByVal value As Integer)
            intSourceDocCurPageID = value
        End Set
    End Property

    Private Sub UCSPVSourceDoc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The page array is walked from index 1, so slot 0 is not counted. A page counts
            ' unless either deletion flag is exactly "Y".
            For intCounter As Integer = 1 To UBound(objRENVIVAN.objEngagement.arrRENVIVANPage)
                If objRENVIVAN.objEngagement.arrRENVIVANPage(intCounter).IsDeleted <> "Y" And objRENVIVAN.objEngagement.arrRENVIVANPage(intCounter).IsPermanentlyDeleted <> "Y" Then
                    intNoOfPages += 1
                End If
            Next

            ' In SP verification GetImage relies on this path. Other modes recompute it on each
            ' image lookup.
            strImageCachePath = PageCaching.CreateLocalDataFolder(objRENVIVAN.objEngagement.ID, objRENVIVAN.objEngagement.ClientNumber, objRENVIVAN.objEngagement.Domain, objRENVIVAN.objEngagement.TaxYear)

            ' With AutoSize, PictureBox1 takes the size of each assigned image, and SetSize uses
            ' that size to center it.
            PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
        Catch ex As Exception
            ' Failures go to the shared web-service error handler instead of leaving the Load
            ' event.
            FuncWebServiceErrorCheck(ex)

        End Try



    End Sub

    ''' <summary>
    ''' Creates parameters which are handled by OS and determines rendering
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams
            Try
                Dim info As System.OperatingSystem = Environment.OSVersion
                cp = MyBase.CreateParams
                ' Turn on WS_EX_COMPOSITED style for windows later than 2K.Child controls paint first then parents.
                If Not info.VersionString.IndexOf("5.0") > 0 Then
                    ' IndexOf returns -1 when "5.0" is absent, so the style is skipped only for
                    ' version strings that contain "5.0" after the first character; every other
                    ' version gets it.
                    cp.ExStyle = cp.ExStyle Or &H2000000
                End If
                Return cp
            Catch ex As Exception

            End Try

        End Get

    End Property

    ''' <summary>
    ''' Popluate collapse panels and redraw reference according to page suggested 
    ''' </summary>
    ''' <param name="intPageIndex"></param>
    ''' <remarks></remarks>
    Public Sub GoToPage(ByVal intPageIndex As Integer, Optional ByVal blnFromBackOrForward As Boolean = False, Optional ByVal BlnFromPageDelete As Boolean = False, Optional ByVal IsToggleDuplicate As Boolean = False)
        ' The wait cursor is reset on the last line. Because the outer Catch logs instead of
        ' rethrowing, that reset also runs after a failure.
        Cursor.Current = Cursors.WaitCursor
        Try

            ' The primary branch updates shared panels, template selection and toolbar state. The
            ' Else branch only refreshes this control and its host form.
            If IsSourceDocPrimary Then

                ' A page that is already shown is not reloaded unless the caller forces it after a
                ' page delete or a duplicate toggle. SelectReferenceFromOutside and
                ' ChangeReferenceColor rely on this when they pass the current index.
                If Not (intPageIndex = SourceDocCurPageIndex) Or BlnFromPageDelete Or IsToggleDuplicate Then

                    Dim intCounter As Integer
                    ' Scrolling returns to the top-left so the new page opens at its origin.
                    AutoScrollPosition = New System.Drawing.Point(0, 0)

                    ' The index intCounter - intCounter is always 0. Disposing a control removes
                    ' it from its parent's collection, so each pass disposes the current first
                    ' child, and the count taken before the loop equals the passes needed.
                    For intCounter = 0 To objRENVIVAN.objIF.ObjPicBx.Controls.Count - 1
                        objRENVIVAN.objIF.ObjPicBx.Controls(intCounter - intCounter).Dispose()
                    Next
                    For intCounter = 0 To objRENVIVAN.objIF.FreezePanel.Controls.Count - 1
                        objRENVIVAN.objIF.FreezePanel.Controls(intCounter - intCounter).Dispose()
                    Next
                    ' The same pattern clears the overlays of objRENVIVAN.objSD, which need not be
                    ' this instance.
                    For intCounter = 0 To objRENVIVAN.objSD.PictureBox1.Controls.Count - 1
                        objRENVIVAN.objSD.PictureBox1.Controls(intCounter - intCounter).Dispose()
                    Next
                    ' Any pending add-reference mode is cancelled, so the next click on the new
                    ' page does not place a field chosen on the old one.
                    objRENVIVAN.AddTemplateField = Nothing
                    objRENVIVAN.objSD.Cursor = Cursors.Default

                    objPage = objRENVIVAN.objEngagement.arrRENVIVANPage(intPageIndex)

                    If objPage.IsSuperseded Then
                        objRENVIVAN.IsSupercededPage = True
                    Else
                        objRENVIVAN.IsSupercededPage = False
                    End If

                    ' In SP verification the remove-superseded link is shown only when the
                    ' engagement's InSPVerification is "N" and the new page is superseded.
                    If objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
                        If objRENVIVAN.objEngagement.InSPVerification = "N" AndAlso objRENVIVAN.IsSupercededPage Then
                            objRENVIVAN.objIV.llblRemoveSP.Visible = True
                        Else
                            objRENVIVAN.objIV.llblRemoveSP.Visible = False
                        End If
                    End If
                    ' The message window closed by the user reappears on the next loaded page.
                    objRENVIVAN.objSD.blnIsMessageWindowClosedByUser = False
                    objRENVIVAN.SelectedPageIndex = intPageIndex
                    intSourceDocCurPageIndex = intPageIndex
                    intSourceDocCurPageID = objPage.ID
                    Try
                        ' All four template selections are set only when the page has a template
                        ' ID, the engagement holds OCR templates beyond slot 0, and the looked-up
                        ' index is above 0. Every other case clears all four, so no template from
                        ' the previous page survives.
                        If objPage.TemplateID > 0 Then


                            If objRENVIVAN.objEngagement.arrSPVOCRTemplate.Length > 1 Then

                                objRENVIVAN.SelectedOCRTemplateIndex = objRENVIVAN.objEngagement.GetSPVOCRTemplateIndex(objPage.TemplateID)

                                objRENVIVAN.SelectedOCRTemplate = objRENVIVAN.objEngagement.arrSPVOCRTemplate(objRENVIVAN.SelectedOCRTemplateIndex)

                                ' The type variation is looked up from the page's own variation
                                ' ID, before the template index is checked.
                                objRENVIVAN.SelectedOCRTypeVariation = objRENVIVAN.objEngagement.arrRENVIVANTypeVariation(objRENVIVAN.objEngagement.GetRENVIVANTypeVariationIndex(objPage.OCRTemplateVariationID))

                                If objRENVIVAN.SelectedOCRTemplateIndex > 0 Then
                                    ' When the template's array holds no more than slot 0,
                                    ' ReadTemplateDataForSingleTemplate is called first so that
                                    ' entry 1 can be read below.
                                    If objRENVIVAN.objEngagement.arrSPVOCRTemplate(objRENVIVAN.SelectedOCRTemplateIndex).arrRENVIVANTemplate.Length <= 1 Then
                                        objRENVIVAN.ReadTemplateDataForSingleTemplate(objPage.TemplateID, objRENVIVAN.SelectedOCRTemplateIndex)
                                    End If

                                    ' Entry 1 of the template array becomes the selected template.
                                    If Not objRENVIVAN.objEngagement.arrSPVOCRTemplate(objRENVIVAN.SelectedOCRTemplateIndex) Is Nothing Then
                                        objRENVIVAN.SelectedTemplate = objRENVIVAN.objEngagement.arrSPVOCRTemplate(objRENVIVAN.SelectedOCRTemplateIndex).arrRENVIVANTemplate(1)
                                    Else
                                        objRENVIVAN.SelectedOCRTemplateIndex = 0
                                        objRENVIVAN.SelectedOCRTemplate = Nothing
                                        objRENVIVAN.SelectedTemplate = Nothing
                                        objRENVIVAN.SelectedOCRTypeVariation = Nothing
                                    End If
                                Else
                                    objRENVIVAN.SelectedOCRTemplateIndex = 0
                                    objRENVIVAN.SelectedOCRTemplate = Nothing
                                    objRENVIVAN.SelectedTemplate = Nothing
                                    objRENVIVAN.SelectedOCRTypeVariation = Nothing
                                End If

                            Else
                                objRENVIVAN.SelectedOCRTemplateIndex = 0
                                objRENVIVAN.SelectedOCRTemplate = Nothing
                                objRENVIVAN.SelectedTemplate = Nothing
                                objRENVIVAN.SelectedOCRTypeVariation = Nothing
                            End If
                        Else
                            objRENVIVAN.SelectedOCRTemplateIndex = 0
                            objRENVIVAN.SelectedOCRTemplate = Nothing
                            objRENVIVAN.SelectedTemplate = Nothing
                            objRENVIVAN.SelectedOCRTypeVariation = Nothing
                        End If
                    Catch ex As Exception
                        ' The exception is replaced with a form-type message only when the OCR
                        ' template or the template ended up unset. The rethrow is caught by this
                        ' method's outer handler and logged, so it does not reach the caller.
                        If objRENVIVAN.SelectedOCRTemplate Is Nothing Or objRENVIVAN.SelectedTemplate Is Nothing Then
                            ex = Nothing
                            If objPage.TemplateID > 0 Then
                                ex = New Exception("Selected Form Type not found (" & objPage.TemplateID & ")" & vbCrLf)
                            Else
                                ex = New Exception("Selected Form Type not found." & vbCrLf)
                            End If

                        End If

                        Throw ex
                    End Try

                    ' By this point SourceDocCurPageIndex already equals intPageIndex, so this is
                    ' the page just selected.
                    objImage = GetImage(objRENVIVAN.objEngagement.arrRENVIVANPage(SourceDocCurPageIndex).ID, objRENVIVAN.objEngagement.arrRENVIVANPage(SourceDocCurPageIndex).FileType)

                    If objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
                        ' In SP verification the zoom saved on the engagement applies, so each
                        ' page opens at the last zoom used.
                        intCurrZoom = objRENVIVAN.objEngagement.ZoomPercentage
                    End If

                    ' The stored rotation is applied to a freshly loaded image. At any zoom other
                    ' than 100, RotatePage calls Zoom itself, which also draws the overlays.
                    RotatePage(objPage.Rotation, objPage.SkewAngle)
                    ' At 100 percent RotatePage only assigns the image, so Zoom is called here to
                    ' draw the references, the superseded stamp and the message window.
                    If intCurrZoom = 100 Then Zoom(intCurrZoom)

                    objRENVIVAN.SetPageNo()

                    ' The review box follows the reviewer fields of the newly loaded page.
                    If objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then SetReviewCheckBox()

                    If objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.Referencing And False Then SetPageVisited()

                    If objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
                        TogglePageAccessForDataEntry()


                        objRENVIVAN.objIV.DocumentList()
                    Else
                        ' Outside SP verification the input form controls are rebuilt for the new
                        ' page, with layout suspended so they are arranged only once.
                        objRENVIVAN.objIF.SuspendLayout()
                        objRENVIVAN.objIF.DrawControls()
                        objRENVIVAN.objIF.ResumeLayout()
                    End If
                End If

                If objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
                    TogglePageAccessForDataEntry()
                End If

            Else
                ' A secondary view takes its host form as SourceDocImageViewerForVW. Any other
                ' parent raises an error here, which the outer handler logs.
                Dim objForm As SourceDocImageViewerForVW = Me.ParentForm

                objPage = objRENVIVAN.objEngagement.arrRENVIVANPage(intPageIndex)

                ' A secondary view reloads on every call, even for the page it already shows.
                intSourceDocCurPageIndex = intPageIndex

                intSourceDocCurPageID = objPage.ID

                objForm.CurrentDisplayPageIndex = intPageIndex

                objImage = GetImage(objRENVIVAN.objEngagement.arrRENVIVANPage(intPageIndex).ID, objRENVIVAN.objEngagement.arrRENVIVANPage(intPageIndex).FileType)

                If objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
                    ' In SP verification a secondary view takes its zoom from the host form, not
                    ' from the engagement.
                    intCurrZoom = objForm.intZoom



                End If
                RotatePage(objPage.Rotation, objPage.SkewAngle)
                If intCurrZoom = 100 Then Zoom(intCurrZoom)

                objForm.SetPageNo()
                objForm.setDocTypeAndFormTypeCombo()
                ' The scroll resets after the image and overlays are placed, so the view opens at
                ' the page origin.
                AutoScrollPosition = New System.Drawing.Point(0, 0)


            End If

        Catch ex As Exception
            ' Errors are logged with code 12102, except in data entry where they are dropped. In
            ' neither case do they reach the caller.
            If Not objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.DataEntry Then
                WriteErrorInFile(ex, True, 12102)
            End If
        End Try

        Cursor.Current = Cursors.Default
    End Sub
    Public Sub TogglePageAccessForDataEntry()
    End Sub

    ''' <summary>
    ''' Finds a toolbar control among pnlToolbar's children by its full type name, then a label
    ''' whose Tag equals strLabelTag ignoring case, and sets its Enabled. The search ends at the
    ''' first match, and any error ends it silently.
    ''' </summary>
    Public Sub ToggleToolBarLabel(ByVal strLabelTag As String, ByVal StatusToSet As Boolean)
        Try
            Dim objControl As Control

            For Each objControl In objRENVIVAN.pnlToolbar.Controls
                If objControl.GetType().FullName = "WELLETIX.UCSPVToolbar" Then
                    Dim ctlPanel As Control
                    For Each ctlPanel In objControl.Controls
                        If ctlPanel.GetType().FullName = "System.Windows.Forms.Label" Then
                            If LCase(ctlPanel.Tag.ToString) = LCase(strLabelTag) Then
                                ctlPanel.Enabled = StatusToSet
                                Exit Sub
                            End If
                        End If
                    Next
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    Public Function IsThisPageSentForDataEntry(ByVal intPageIndex As Integer) As Boolean
        ' The integer index serves as a condition, so index 0 returns False at once.
        If intPageIndex Then
            ' Returns True only in SP verification when the page status is not
            ' ModfiedForDataEntry. Every other path ends without Return and gives the default
            ' False.
            If objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
                If Not objRENVIVAN.objEngagement.arrRENVIVANPage(intPageIndex).Status = PVPLibrary.RENVIVANPage.PageStatusEnum.ModfiedForDataEntry Then
                    Return True
                Else
                    Return False
                End If
            End If
        End If
    End Function

    Public Sub SetSize()
        AutoScrollPosition = New System.Drawing.Point(0, 0)
        ' Centers the picture with a 20-pixel allowance: a control width of 1000 and an image
        ' width of 800 give Left = (1000 - 820) / 2 = 90. When the control is not wider than the
        ' image plus 20, the image sits at 0.
        If Width > PictureBox1.Width + 20 Then
            PictureBox1.Left = (Width - (PictureBox1.Width + 20)) / 2
        Else
            PictureBox1.Left = 0
        End If
        ' Cached for the mouse-to-image conversion in AddReference and AddStickyNote.
        intLeftPosition = PictureBox1.Left
    End Sub
    ''' <summary>
    ''' The navigation helpers move by page array index. In the primary view they then select the
    ''' first open reference, unless IsThisPageSentForDataEntry returns True for that page.
    ''' </summary>
    Public Sub FirstPage()
        If intNoOfPages > 0 Then
            GoToPage(1)
            If IsSourceDocPrimary Then
                If Not IsThisPageSentForDataEntry(1) Then objRENVIVAN.SelectFirstOpenReferenceOnPage()
            End If
        End If
    End Sub
    Public Sub PreviousPage()
        ' Stops at index 1, the first slot the page loops use.
        If SourceDocCurPageIndex > 1 Then
            GoToPage(SourceDocCurPageIndex - 1)
            If IsSourceDocPrimary Then
                ' SourceDocCurPageIndex is used as a Boolean here, so index 0 skips the selection.
                If (SourceDocCurPageIndex AndAlso Not IsThisPageSentForDataEntry(SourceDocCurPageIndex)) Then objRENVIVAN.SelectFirstOpenReferenceOnPage()
            End If
        End If
    End Sub
    Public Sub NextPage()
        ' The upper bound is the counted page total, compared directly with the array index.
        If SourceDocCurPageIndex < intNoOfPages Then
            GoToPage(SourceDocCurPageIndex + 1)
            If IsSourceDocPrimary Then
                If (SourceDocCurPageIndex AndAlso Not IsThisPageSentForDataEntry(SourceDocCurPageIndex)) Then objRENVIVAN.SelectFirstOpenReferenceOnPage()
            End If
        End If
    End Sub
    Public Sub LastPage()
        If intNoOfPages > 0 Then
            GoToPage(intNoOfPages)
            If IsSourceDocPrimary Then
                ' intNoOfPages is used as a Boolean, so an empty engagement never reaches the
                ' selection call.
                If (intNoOfPages AndAlso Not IsThisPageSentForDataEntry(intNoOfPages)) Then objRENVIVAN.SelectFirstOpenReferenceOnPage()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Service-center use, or an engagement in SP verification, reads ReviewedBySP; otherwise
    ''' ReviewedByCust is read. A value above 0, a stored user ID, ticks the box.
    ''' </summary>
    Public Sub SetReviewCheckBox()
        If objPage Is Nothing Then Exit Sub
        If objRENVIVAN.FromServiceCenter Or objRENVIVAN.objEngagement.InSPVerification = "Y" Then
            If objPage.ReviewedBySP > 0 Then
                objRENVIVAN.SetCheckBox(True)
            Else
                objRENVIVAN.SetCheckBox(False)
            End If
        Else
            If objPage.ReviewedByCust > 0 Then
                objRENVIVAN.SetCheckBox(True)
            Else
                objRENVIVAN.SetCheckBox(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up the page image in the cache folder by page ID and file type. It first calls
    ''' CheckImagesInLocalFolder with its last argument False and, if that returns Nothing, again
    ''' with True. The result can still be Nothing.
    ''' </summary>
    Private Function GetImage(ByVal intEngagementPageID As Integer, ByVal strFileType As String) As Image
        Dim objImageTemp As Image
        ' Outside SP verification the engagement ID, domain and cache path are refreshed from the
        ' current engagement before the lookup.
        If Not objRENVIVAN Is Nothing AndAlso objRENVIVAN.OperationType <> RENVIVANContainer.OperationTypeEnum.SPVerification Then
            intEngagementID = objRENVIVAN.objEngagement.ID
            strDomain = objRENVIVAN.objEngagement.Domain
            strImageCachePath = PageCaching.CreateLocalDataFolder(objRENVIVAN.objEngagement.ID, objRENVIVAN.objEngagement.ClientNumber, objRENVIVAN.objEngagement.Domain, objRENVIVAN.objEngagement.TaxYear)
        End If

        objImageTemp = PageCaching.CheckImagesInLocalFolder(strImageCachePath, intEngagementPageID, strFileType, False)
        If objImageTemp Is Nothing Then
            objImageTemp = PageCaching.CheckImagesInLocalFolder(strImageCachePath, intEngagementPageID, strFileType, True)
        End If
        Return objImageTemp

    End Function
    Private Sub RotatePage(ByVal intDegree As Integer, ByVal sngSkewAngle As Single)
        ' Turns objImage in place for 90, 180 or 270 degrees. Any other value, including 0 and
        ' negative angles, leaves its orientation unchanged.
        Select Case intDegree
            Case 90
                objImage.RotateFlip(RotateFlipType.Rotate90FlipNone)
            Case 180
                objImage.RotateFlip(RotateFlipType.Rotate180FlipNone)
            Case 270
                objImage.RotateFlip(RotateFlipType.Rotate270FlipNone)
        End Select
        ' A nonzero skew replaces objImage with the larger bitmap returned by SkewImage.
        If Not sngSkewAngle = 0 Then
            objImage = SkewImage(objImage, sngSkewAngle)
        End If

        ' At 100 percent a copy at the image's own size is shown without drawing overlays; the
        ' caller then runs Zoom. At other zooms Zoom scales the image and rebuilds the overlays
        ' here.
        If intCurrZoom = 100 Then
            PictureBox1.Image = New Bitmap(objImage, New Drawing.Size(objImage.Width, objImage.Height))
            SetSize()
        Else
            Zoom(intCurrZoom)
        End If
    End Sub
    Public Sub Rotate(ByVal intDegree As Integer)
        ' The image already carries the stored rotation, so intDegree is a further turn. The
        ' stored value accumulates modulo 360, for example 270 plus 180 gives 90.
        RotatePage(intDegree, 0.0)
        objPage.Rotation = (objPage.Rotation + (intDegree)) Mod 360
        ' Marking the page Modified records that its rotation changed.
        objPage.Operation = PVPLibrary.RENVIVANPage.OperationEnum.Modified

        ' Other views showing the same page turn their own images by the same delta. The page
        ' record is rotated only once, here.
        RotateAllConcernedSourceDocuments(intDegree)
    End Sub

    ''' <summary>
    ''' Copies the bitmap into one of the same size and pixel format, then draws that copy turned by
    ''' angle degrees into a new bitmap sized to the turned bounds.
    ''' </summary>
    Private Function SkewImage(ByVal bmp As System.Drawing.Bitmap, ByVal angle As Single) As System.Drawing.Bitmap
        Try
            Dim w, h As Integer
            w = bmp.Width
            h = bmp.Height
            Dim pf As Imaging.PixelFormat = bmp.PixelFormat
            Dim tempImg As New Bitmap(w, h, pf)
            Dim g As Graphics = Graphics.FromImage(tempImg)
            g.DrawImage(bmp, 0, 0, bmp.Width, bmp.Height)
            g.Dispose()

            Dim path As New System.Drawing.Drawing2D.GraphicsPath()
            path.AddRectangle(New RectangleF(0.0F, 0.0F, CSng(w), CSng(h)))
            Dim mtrx As New System.Drawing.Drawing2D.Matrix()
            mtrx.Rotate(angle)
            ' GetBounds with the rotation matrix gives the box around the turned rectangle. For a
            ' 100 by 50 image at 90 degrees it is 50 by 100, with origin X at -50.
            Dim rct As RectangleF = path.GetBounds(mtrx)
            ' Fix truncates fractional bounds, so the new bitmap can be up to one pixel smaller
            ' than the exact turned size.
            Dim newImg As New Bitmap(Fix(rct.Width), Fix(rct.Height), pf)
            g = Graphics.FromImage(newImg)
            ' Translating by the negated origin moves the turned content into positive
            ' coordinates. In the 90-degree example, origin X -50 becomes a shift of +50.
            g.TranslateTransform(-rct.X, -rct.Y)
            g.RotateTransform(angle)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
            g.DrawImageUnscaled(tempImg, 0, 0)
            g.Dispose()

            tempImg.Dispose()

            Return newImg
        Catch ex As Exception
            ' On any error the input bitmap is returned unchanged, so the page is still shown,
            ' only without skew correction.
            Return bmp
        End Try
    End Function

    Public Sub Zoom(ByVal intZoom As Integer)
        Dim sngFactor As Single
        ' Scales from objImage, never from the picture already on screen: at 50, a 2000 by 1000
        ' image becomes 1000 by 500. All overlays are then rebuilt, because their positions are
        ' stored in page units.
        sngFactor = intZoom / 100.0
        Dim objTempImg As Bitmap
        objTempImg = objImage
        intImageWidth = objTempImg.Width
        intImageHeight = objTempImg.Height
        Me.SuspendLayout()
        PictureBox1.Image = New System.Drawing.Bitmap(objTempImg, CSng((intImageWidth * sngFactor)), CSng((intImageHeight * sngFactor)))

        intCurrZoom = intZoom
        ' Only the primary view in SP verification saves its zoom on the engagement, and GoToPage
        ' reads it back for the next page.
        If IsSourceDocPrimary Then
            If objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
                objRENVIVAN.objEngagement.ZoomPercentage = intCurrZoom
            End If
        End If
        arrReference = objPage.arrRENVIVANReference
        ' Existing overlays are disposed and the collection cleared before redrawing. The forced
        ' collection and finalizer wait release the disposed controls' resources at once.
        objRENVIVAN.DisposeAllControls(PictureBox1)
        PictureBox1.Controls.Clear()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        ' Slot 0 is skipped. A reference tied to a duplicate page is drawn only when its
        ' PSIdentifier is not empty or IsDuplicate is "N"; all others are drawn.
        For intCounter As Integer = 1 To UBound(arrReference)
            If arrReference(intCounter).DuplicatePageID Then
                If arrReference(intCounter).PSIdentifier <> String.Empty Or arrReference(intCounter).IsDuplicate = "N" Then
                    'redraw the reference
                    DrawReference(arrReference(intCounter), False)
                End If

            Else
                'redraw the reference
                DrawReference(arrReference(intCounter), False)
            End If
        Next
        ' The stamp is added for superseded pages unless the engagement is in SP verification or
        ' its FromServiceCenter field is "1".
        If objPage.IsSuperseded AndAlso Not objRENVIVAN.objEngagement.InSPVerification = "Y" And Not objRENVIVAN.objEngagement.FromServiceCenter = "1" Then
            AddSupercededStamp()
        End If
        ' The message window is re-added on every zoom until the user closes it.
        If Not blnIsMessageWindowClosedByUser Then AddMessageWindowToSourceDoc()
        ' Centering runs last, once the picture has its final size.
        SetSize()
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Builds an overlay inside PictureBox1 from a gold 10-pixel header strip across the picture
    ''' width, a close image at its right end, and a read-only yellow text box 35 pixels high
    ''' beneath it showing the page's VWMessage. Nothing is added unless the page's VWMessageShow is
    ''' "Y".
    ''' </summary>
    Public Sub AddMessageWindowToSourceDoc()

        If objRENVIVAN.objEngagement.arrRENVIVANPage(SourceDocCurPageIndex).VWMessageShow = "Y" Then
            ' The close handler disposes these controls, so each one is recreated when it is
            ' missing or disposed.
            If lblMessageWindowHeaderLabel Is Nothing OrElse lblMessageWindowHeaderLabel.IsDisposed Then
                lblMessageWindowHeaderLabel = New Label
            End If

            '-----------------------
            ' '''''''' For Message Window Header--------------------------

            lblMessageWindowHeaderLabel.Top = ZoomCorrection(1)
            ' ZoomCorrection(0) is 0 at every zoom, so the header always starts at the picture's
            ' left edge.
            lblMessageWindowHeaderLabel.Left = ZoomCorrection(0)
            lblMessageWindowHeaderLabel.Width = PictureBox1.Width - 1
            lblMessageWindowHeaderLabel.Height = 10
            lblMessageWindowHeaderLabel.BackColor = Color.Gold
            PictureBox1.Controls.Add(lblMessageWindowHeaderLabel)
            lblMessageWindowHeaderLabel.BringToFront()

            If objPictureClose Is Nothing OrElse objPictureClose.IsDisposed Then
                objPictureClose = New PictureBox
            End If
            '-------------------------------------------------
            '''''''' For Message Window Close Image--------------------------

            objPictureClose.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.snclose.gif"))

            objPictureClose.Top = lblMessageWindowHeaderLabel.Top
            ' The close image is right-aligned with a 2-pixel margin: a 600-pixel picture and a
            ' 16-pixel image give Left 582.
            objPictureClose.Left = PictureBox1.Width - (objPictureClose.Image.Width + 2)
            objPictureClose.Height = objPictureClose.Image.Height

            AddHandler objPictureClose.Click, AddressOf objPictureClose_Click
            PictureBox1.Controls.Add(objPictureClose)
            objPictureClose.BringToFront()

            '------------------------------------------------------------------------
            If txtMessageWindow Is Nothing OrElse txtMessageWindow.IsDisposed Then
                txtMessageWindow = New TextBox
            End If
            '------------------------------------------------------------------------

            txtMessageWindow.Top = lblMessageWindowHeaderLabel.Top + lblMessageWindowHeaderLabel.Height
            txtMessageWindow.Font = New System.Drawing.Font(txtMessageWindow.Font.FontFamily, txtMessageWindow.Font.Size, Drawing.FontStyle.Bold)
            txtMessageWindow.TextAlign = HorizontalAlignment.Left
            txtMessageWindow.Multiline = True
            txtMessageWindow.ScrollBars = ScrollBars.Both
            txtMessageWindow.ReadOnly = True
            txtMessageWindow.AcceptsTab = False
            txtMessageWindow.BackColor = Color.Yellow

            ' The text comes from the page on screen, read again on every call, so it follows the
            ' page shown.
            txtMessageWindow.Text = objRENVIVAN.objEngagement.arrRENVIVANPage(SourceDocCurPageIndex).VWMessage
            txtMessageWindow.Width = PictureBox1.Width - 1
            txtMessageWindow.Height = 35

            txtMessageWindow.Left = ZoomCorrection(0)
            PictureBox1.Controls.Add(txtMessageWindow)
            txtMessageWindow.BringToFront()
        End If

    End Sub

    ''' <summary>
    ''' Converts page units to pixels: at 150 percent, 200 becomes 300. CInt rounds halves to even,
    ''' so 1 at 50 percent gives 0.
    ''' </summary>
    Public Function ZoomCorrection(ByVal intValueToCorrect As Integer) As Integer
        ' *************************************************
        Return CInt(intCurrZoom * intValueToCorrect / 100)
        ' *************************************************
    End Function
    ''' <summary>
    ''' Converts pixels back to page units: 300 at 150 percent gives 200. Both directions round, so
    ''' a round trip can move a value by a unit.
    ''' </summary>
    Public Function ZoomCorrectionReverse(ByVal intValueToCorrect As Integer) As Integer
        ' *******************************************************
        Return CInt((intValueToCorrect * 100) / intCurrZoom)
        ' *******************************************************
    End Function

    ''' <summary>
    ''' WinForms calls ScrollToControl when a child gains focus. Returning the current position
    ''' keeps the page from jumping when an overlay or the message box is focused.
    ''' </summary>
    Protected Overrides Function ScrollToControl(ByVal activeControl As System.Windows.Forms.Control) As System.Drawing.Point
        Return AutoScrollPosition
    End Function

    Public Sub SetPageVisited()
        ' Marks the current page as visited; objPage must already be set.
        objPage.IsVisited = True
    End Sub
    ''' <summary>
    ''' Service-center users record the reviewer in ReviewedBySP and all others in ReviewedByCust.
    ''' Unticking stores 0. Either way the page is marked Modified.
    ''' </summary>
    Public Sub SetReviewedBy(ByVal blnReviewed As Boolean)
        If objRENVIVAN.FromServiceCenter Then
            If blnReviewed Then
                objPage.ReviewedBySP = objRENVIVAN.objEngagement.UserID
            Else
                objPage.ReviewedBySP = 0
            End If
        Else
            If blnReviewed Then
                objPage.ReviewedByCust = objRENVIVAN.objEngagement.UserID
            Else
                objPage.ReviewedByCust = 0
            End If
        End If
        objPage.Operation = PVPLibrary.RENVIVANPage.OperationEnum.Modified
    End Sub

    ''' <summary>
    ''' Creates the overlay for one reference in zoomed pixels and adds it to PictureBox1, tagged
    ''' with the reference so that GetControl, DeSelectAllReferences, RemoveReference and the drag
    ''' handlers can find it again.
    ''' </summary>
    Public Sub DrawReference(ByVal objReference As RENVIVANReference, Optional ByVal blnIsNewAdded As Boolean = False)
        ' Deleted references draw nothing. Highlights also need Left and Right above 0, which is
        ' why SelectReference and the drag code keep coordinates at 1 or more.
        If objReference.RefType = ReferenceTypeEnum.StickyNote Then
            If objReference.Operation = OperationEnum.Deleted Then
                Exit Sub
            End If
        Else
            If objReference.Operation = OperationEnum.Deleted Or objReference.Left <= 0 Or objReference.Right <= 0 Then
                Exit Sub
            End If
        End If

        Dim lblhightlight As UCSPVHighlight
        ' Highlight colour depends only on whether ReviewedByCust holds a user ID.
        Dim blnReviewed As Boolean = IIf(objPage.ReviewedByCust > 0, True, False)
        If objReference.RefType = ReferenceTypeEnum.StickyNote Then
            ' The note is sized from the reference rectangle scaled to the zoom. Its header reads
            ' "Sticky Note" when no author text is stored; otherwise it shows the author text with
            ' the time converted by GetLocalTime.
            Dim objStickyNote As UCSPVStickyNote = New UCSPVStickyNote(ZoomCorrection(objReference.Right - objReference.Left), ZoomCorrection(objReference.Bottom - objReference.Top), objReference.VerifiedValue, IIf(objReference.SNoteAddedBy = "", "Sticky Note", GetLocalTime(objReference.SNoteAddedBy)), objReference.SNFontSize)

            objStickyNote.Left = ZoomCorrection(objReference.Left)
            objStickyNote.Top = ZoomCorrection(objReference.Top)
            objStickyNote.Tag = objReference

            PictureBox1.Controls.Add(objStickyNote)
            ' Existing overlays go behind the ones added later. A newly added note is selected at
            ' once.
            objStickyNote.SendToBack()

            ' The note's font follows the current zoom.
            objStickyNote.UpdateFontSize(intCurrZoom)
            ' Clamping can rewrite the reference's Left and Top when the overlay falls outside the
            ' image.
            ResetPositions(objReference, objStickyNote)
            If blnIsNewAdded Then
                SelectReference(objStickyNote)
            End If
        Else
            ' The height is set again, 5 pixels shorter than the scaled rectangle: a reference 100
            ' units tall at 100 percent becomes 95 pixels.
            lblhightlight = New UCSPVHighlight(ZoomCorrection(objReference.Right - objReference.Left), ZoomCorrection(objReference.Bottom - objReference.Top), blnReviewed)
            lblhightlight.Left = ZoomCorrection(objReference.Left)
            lblhightlight.Top = ZoomCorrection(objReference.Top)
            lblhightlight.Height = ZoomCorrection(objReference.Bottom - objReference.Top) - 5
            lblhightlight.Tag = objReference

            PictureBox1.Controls.Add(lblhightlight)
            lblhightlight.SendToBack()

            ResetPositions(objReference, lblhightlight)
            If blnIsNewAdded Then
                ' A new highlight goes on top and is remembered for the resize started in
                ' PictureBox1_MouseDown.
                lblhightlight.BringToFront()
                objNewHighlight = lblhightlight


            End If
        End If
    End Sub
    ''' <summary>
    ''' Moves an overlay whose left or top lies past the image edge onto that edge, then writes the
    ''' unzoomed position back into the reference. At 50 percent a reference at Left 4000 on a
    ''' 1200-pixel-wide image is drawn at 2000, clamped to 1200 and stored as 2400, so drawing can
    ''' change the model.
    ''' </summary>
    Private Sub ResetPositions(ByRef objRef As RENVIVANReference, ByRef objControl As Control)
        If objControl.Left >= PictureBox1.Image.Width Then
            objControl.Left = PictureBox1.Image.Width
        End If
        If objControl.Top >= PictureBox1.Image.Height Then
            objControl.Top = PictureBox1.Image.Height
        End If
        objRef.Left = ZoomCorrectionReverse(objControl.Left)
        objRef.Top = ZoomCorrectionReverse(objControl.Top)
    End Sub

    ''' <summary>
    ''' Rebuilds every overlay from the current page's references without reloading or rescaling the
    ''' image. The other views call it after one view changes references on the shared page.
    ''' </summary>
    Public Sub RedrawReferences()
        arrReference = objPage.arrRENVIVANReference
        Try
            ' The index is always 0, because disposing a control removes it from the collection,
            ' so each pass disposes the current first child.
            For intCounter As Integer = 0 To PictureBox1.Controls.Count - 1
                PictureBox1.Controls(intCounter - intCounter).Dispose()
            Next
            PictureBox1.Controls.Clear()

        Catch ex As Exception


        End Try
        ' Errors from the forced collection are ignored so the redraw still runs.
        Try
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Catch ex As Exception
        End Try

        PictureBox1.Controls.Clear()


        For intCounter As Integer = 1 To UBound(arrReference)
            ' This is the same duplicate filter as in Zoom, written as one condition. The stamp
            ' and message window removed above are not re-added here.
            If arrReference(intCounter).DuplicatePageID = 0 OrElse arrReference(intCounter).PSIdentifier <> String.Empty Or arrReference(intCounter).IsDuplicate = "N" Then
                DrawReference(arrReference(intCounter))
            End If
        Next
    End Sub

    ' Add reference from system for fields Connected with formula.
    Public Function AddReferenceForHasReferenceFields(ByRef objPanelRow As UCSPVCollapsePanelNew.PanelFaxRow, ByVal objTemplateFieldToCheck As RENVIVANTemplateField, ByVal intFaxRowNumber As Integer)
        ' Creates companion references for the fields of a row marked HasReference "N" once its
        ' amount field has a reference, presetting their values from the tax-exempt option. Panel
        ' rows are matched through objPanelRow; otherwise the siblings of
        ' objRENVIVAN.objSelTextBox are searched.
        Try
            Dim objRow As DataRow
            Dim strDisplaySeq As String
            Dim objRef As RENVIVANReference
            Dim strMode As String
            Dim objAmountTextBox As UCSPVTextBox

            ' The mode is "P" in SP verification and "R" when referencing. In any other mode it
            ' stays unset.
            If objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
                strMode = "P"
            ElseIf objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.Referencing Then
                strMode = "R"
            End If
            ' The option is read from the first row of table 1 of dsTaxExemptCodes, so that table
            ' needs at least one row.
            Dim intTaxExemptOption As Integer = objRENVIVAN.dsTaxExemptCodes.Tables(1).Rows(0).Item("TaxexemptOption")

            '''get row to update according to rule code
            For Each Row As DataRow In objRENVIVAN.dsTaxExemptCodes.Tables(0).Rows
                ' Picks the table 0 row whose FaxDWPcodeAmt equals the field's code, ignoring
                ' case. Its StateNonTaxableAmt and StateTaxableCheckCode columns name the codes
                ' that receive preset values below.
                If Row("FaxDWPcodeAmt").ToString.ToLower = objTemplateFieldToCheck.FaxDWPCode.ToLower Then
                    objRow = Row
                    Exit For
                End If
            Next
            If objPanelRow Is Nothing Then
                Dim objAmtCheckBox As UCSPVCheckBox

                ' Scans the selected text box's siblings for a check box and a text box whose
                ' template field has HasReference "N", stopping as soon as one of each has been
                ' seen.
                For Each ctl As Control In objRENVIVAN.objSelTextBox.Parent.Controls
                    If ctl.Name.ToLower = "ucspvcheckbox" Then

                        If Not CType(ctl, UCSPVCheckBox).objTemplateField Is Nothing AndAlso CType(ctl, UCSPVCheckBox).objTemplateField.HasReference = "N" Then
                            objAmtCheckBox = CType(ctl, UCSPVCheckBox)
                        End If
                    ElseIf ctl.Name.ToLower = "ucspvtextbox" Then

                        If Not CType(ctl, UCSPVTextBox).objTemplateField Is Nothing AndAlso CType(ctl, UCSPVTextBox).objTemplateField.HasReference = "N" Then
                            objAmountTextBox = CType(ctl, UCSPVTextBox)
                        End If
                    End If
                    If Not objAmtCheckBox Is Nothing AndAlso Not objAmountTextBox Is Nothing Then
                        Exit For
                    End If


                Next

                If Not objAmtCheckBox Is Nothing AndAlso Not objAmountTextBox Is Nothing Then


                    ' Pass 1 builds the check box reference and pass 2 the text box reference.
                    ' Nothing is created unless both controls were found.
                    For intPicCount As Integer = 1 To 2

                        Dim objTemplateField As PVPLibrary.RENVIVANTemplateField
                        If intPicCount = 1 Then
                            objTemplateField = objAmtCheckBox.objTemplateField
                        Else
                            objTemplateField = objAmountTextBox.objTemplateField
                        End If
                        ' The display sequence is sequence 1, then the row number right-aligned in
                        ' 12 characters, then sequence 2; row 3 adds eleven spaces and a 3.
                        strDisplaySeq = objTemplateField.DisplaySequence1 & intFaxRowNumber.ToString.PadLeft(12, " ") & objTemplateField.DisplaySequence2
                        ' The rectangle is the nominal point 1,1,1,1, not a drawn area. The
                        ' reference is then marked verified and inserted, with every duplicate
                        ' link cleared.
                        objRef = New RENVIVANReference(PVPLibrary.RENVIVANReference.MaxReferenceID, objRENVIVAN.objEngagement.arrRENVIVANPage(SourceDocCurPageIndex).ID, 0, 1, _
                                                           1, 1, 1, "", "", objTemplateField.GroupInstance, objTemplateField.FaxFormID, objTemplateField.FaxFormFieldID, 0, _
                                                           "Y", _
                                                           String.Empty, _
                                                           "N", _
                                                           objTemplateField.DataType, "N", objTemplateField.GroupVerification, strMode, objTemplateField.FaxDWPCode, 0, strDisplaySeq, objTemplateField.RuleType1, objTemplateField.Rule1, objTemplateField.RuleTip1, objTemplateField.RuleType2, objTemplateField.Rule2, objTemplateField.RuleTip2, objTemplateField.RuleType3, objTemplateField.Rule3, objTemplateField.RuleTip3 _
                                                           , objTemplateField.RuleType4, objTemplateField.Rule4, objTemplateField.RuleTip4, objTemplateField.RuleType5, objTemplateField.Rule5, objTemplateField.RuleTip5, objTemplateField.RuleType6, objTemplateField.Rule6, objTemplateField.RuleTip6 _
                                                           , objTemplateField.RuleType7, objTemplateField.Rule7, objTemplateField.RuleTip7, objTemplateField.RuleType8, objTemplateField.Rule8, objTemplateField.RuleTip8, objTemplateField.RuleType9, objTemplateField.Rule9, objTemplateField.RuleTip9 _
                                                           , objTemplateField.RuleType10, objTemplateField.Rule10, objTemplateField.RuleTip10, "", 0, objTemplateField.PSIdentifier, objTemplateField.LengthBeforeDecimal, objTemplateField.LengthAfterDecimal, objTemplateField.MaxLength, objTemplateField.AcceptVarious, RENVIVANReference.ReferenceTypeEnum.HighLight, "")


                        objRef.Verified = "Y"
                        objRef.FaxFieldInstance = objTemplateField.FaxFieldInstance
                        objRef.FaxRowNumber = intFaxRowNumber
                        objRef.Operation = OperationEnum.Inserted
                        objRef.ProbableDuplicates = objTemplateField.ProbableDuplicates
                        objRef.DuplicatePageIds = String.Empty
                        objRef.DuplicateOcrFieldID = 0
                        objRef.IsAutoDuplicate = False
                        objRef.IsAutoUnchecked = False
                        objRef.IsDuplicate = String.Empty
                        objRef.DuplicatePageID = 0
                        objRef.OcrDuplicateFieldIds = String.Empty
                        ''please drop checkbox by code and check which check row is active
                        Select Case intTaxExemptOption

                            Case 0, 1, 4


                                Select Case objRef.FaxDWPCode

                                    Case objRow("StateNonTaxableAmt")

                                        objRef.Value = 1
                                        objRef.VerifiedValue = 1
                                    Case objRow("StateTaxableCheckCode")
                                        objRef.Value = String.Empty
                                        objRef.VerifiedValue = String.Empty

                                End Select

                            Case 2, 3, 5
                                Select Case objRef.FaxDWPCode

                                    Case objRow("StateNonTaxableAmt")

                                        objRef.Value = 0
                                        objRef.VerifiedValue = 0
                                    Case objRow("StateTaxableCheckCode")
                                        objRef.Value = "X"
                                        objRef.VerifiedValue = "X"

                                End Select
                        End Select

                        Select Case intPicCount

                            Case 1

                                ' The handler is detached while Checked is set, so
                                ' CheckUncheckValue does not react to this programmatic change,
                                ' and then reattached.
                                RemoveHandler objAmtCheckBox.ObjCheckBox.CheckedChanged, AddressOf objAmtCheckBox.CheckUncheckValue
                                objAmtCheckBox.ObjCheckBox.Enabled = True
                                objAmtCheckBox.Tag = objRef
                                objAmtCheckBox.FaxDwpCode = objRef.FaxDWPCode
                                ' The box is ticked only when the preset value is "X".
                                If objRef.VerifiedValue = "X" Then
                                    objAmtCheckBox.ObjCheckBox.Checked = True
                                Else
                                    objAmtCheckBox.ObjCheckBox.Checked = False
                                End If
                                AddHandler objAmtCheckBox.ObjCheckBox.CheckedChanged, AddressOf objAmtCheckBox.CheckUncheckValue

                            Case 2

                                ' The text box is enabled, linked to the reference, and shows the
                                ' preset value on a white background.
                                objAmountTextBox.ObjTextBox.Enabled = True
                                objAmountTextBox.Tag = objRef
                                objAmountTextBox.FaxDwpCode = objRef.FaxDWPCode
                                objAmountTextBox.ObjTextBox.Text = objRef.VerifiedValue
                                objAmountTextBox.ObjTextBox.BackColor = Color.White
                        End Select

                        ' Each reference joins the current page's array, so it is drawn together
                        ' with the page's other references.
                        objRENVIVAN.objEngagement.arrRENVIVANPage(SourceDocCurPageIndex).AddRENVIVANReference(objRef)
                    Next
                End If
            Else

                ' For one fixed field code, nothing is added when the row already holds a
                ' HasReference "Y" control with a second fixed code. The GoTo then skips all
                ' remaining work and jumps to the end of the function.
                If "FAX.CON.164" = objTemplateFieldToCheck.FaxDWPCode.ToUpper Then

                    'to store boolean flag for HasReference field i.e check box in faxrowpanel
                    Dim blnIsStateCheckBoxHasReference As Boolean

                    'check hasreference field is control attached with panel row if yes then update flag to true 
                    For Each objCtrlPrp As UCSPVCollapsePanelNew.ControlProperties In objPanelRow.ObjArrCtrlPrp
                        ' Because & binds tighter than =, concatenating String.Empty turns a
                        ' Nothing HasReference into a string before the comparison.
                        If (objCtrlPrp.ObjTemplateField.HasReference & String.Empty = "Y" AndAlso objCtrlPrp.ObjTemplateField.FaxDWPCode.ToUpper = "FAX.CON.162") Then
                            blnIsStateCheckBoxHasReference = True
                            Exit For
                        End If
                    Next
                    If blnIsStateCheckBoxHasReference Then
                        GoTo Hello
                    End If
                End If



                ' Every other control of the row with HasReference "N" and no Tag yet gets a new
                ' reference. The triggering field and already tagged controls are skipped, so a
                ' second call adds no duplicates.
                For Each objCtrlPrp As UCSPVCollapsePanelNew.ControlProperties In objPanelRow.ObjArrCtrlPrp
                    With objCtrlPrp

                        If .ObjTemplateField.FaxDWPCode = objTemplateFieldToCheck.FaxDWPCode Then

                        ElseIf .ObjTemplateField.HasReference = "N" Then

                            If .ObjCtrl.Tag Is Nothing Then
                                Dim objTemplateField As RENVIVANTemplateField = .ObjTemplateField

                                strDisplaySeq = objTemplateField.DisplaySequence1 & intFaxRowNumber.ToString.PadLeft(12, " ") & objTemplateField.DisplaySequence2
                                objRef = New RENVIVANReference(PVPLibrary.RENVIVANReference.MaxReferenceID, objRENVIVAN.objEngagement.arrRENVIVANPage(SourceDocCurPageIndex).ID, 0, 1, _
                                               1, 1, 1, "", "", objTemplateField.GroupInstance, objTemplateField.FaxFormID, objTemplateField.FaxFormFieldID, 0, _
                                               "Y", _
                                               String.Empty, _
                                               "N", _
                                                objTemplateField.DataType, "N", objTemplateField.GroupVerification, strMode, objTemplateField.FaxDWPCode, 0, strDisplaySeq, objTemplateField.RuleType1, objTemplateField.Rule1, objTemplateField.RuleTip1, objTemplateField.RuleType2, objTemplateField.Rule2, objTemplateField.RuleTip2, objTemplateField.RuleType3, objTemplateField.Rule3, objTemplateField.RuleTip3 _
                                               , objTemplateField.RuleType4, objTemplateField.Rule4, objTemplateField.RuleTip4, objTemplateField.RuleType5, objTemplateField.Rule5, objTemplateField.RuleTip5, objTemplateField.RuleType6, objTemplateField.Rule6, objTemplateField.RuleTip6 _
                                               , objTemplateField.RuleType7, objTemplateField.Rule7, objTemplateField.RuleTip7, objTemplateField.RuleType8, objTemplateField.Rule8, objTemplateField.RuleTip8, objTemplateField.RuleType9, objTemplateField.Rule9, objTemplateField.RuleTip9 _
                                               , objTemplateField.RuleType10, objTemplateField.Rule10, objTemplateField.RuleTip10, "", 0, objTemplateField.PSIdentifier, objTemplateField.LengthBeforeDecimal, objTemplateField.LengthAfterDecimal, objTemplateField.MaxLength, objTemplateField.AcceptVarious, RENVIVANReference.ReferenceTypeEnum.HighLight, "")


                                objRef.Verified = "Y"
                                objRef.FaxFieldInstance = objTemplateField.FaxFieldInstance
                                objRef.FaxRowNumber = intFaxRowNumber
                                objRef.Operation = OperationEnum.Inserted

                                objRef.ProbableDuplicates = objTemplateField.ProbableDuplicates
                                objRef.DuplicatePageIds = String.Empty
                                objRef.DuplicateOcrFieldID = 0
                                objRef.IsAutoDuplicate = False
                                objRef.IsAutoUnchecked = False
                                objRef.IsDuplicate = String.Empty
                                objRef.DuplicatePageID = 0
                                objRef.OcrDuplicateFieldIds = String.Empty
                                ''please drop checkbox by code and check which check row is active
                                Select Case intTaxExemptOption
                                    Case 0, 1, 4
                                        Select Case objRef.FaxDWPCode

                                            Case objRow("StateNonTaxableAmt")
                                                objRef.Value = 1
                                                objRef.VerifiedValue = 1
                                            Case objRow("StateTaxableCheckCode")
                                                objRef.Value = String.Empty
                                                objRef.VerifiedValue = String.Empty
                                        End Select
                                    Case 2, 3, 5
                                        Select Case objRef.FaxDWPCode

                                            Case objRow("StateNonTaxableAmt")
                                                objRef.Value = 0
                                                objRef.VerifiedValue = 0
                                            Case objRow("StateTaxableCheckCode")
                                                objRef.Value = "X"
                                                objRef.VerifiedValue = "X"
                                        End Select
                                End Select

                                ' The reference is linked on the typed control, chosen by its
                                ' Name, on the Tag, and on the row's ControlProperties entry;
                                ' RemoveReferenceForHasReferenceFields later clears those links.
                                Select Case .ObjCtrl.Name.ToLower
                                    Case "ucspvtextbox"
                                        CType(.ObjCtrl, UCSPVTextBox).ObjRef = objRef
                                        CType(.ObjCtrl, UCSPVTextBox).FaxDwpCode = objRef.FaxDWPCode

                                    Case "ucspvcheckbox"
                                        CType(.ObjCtrl, UCSPVCheckBox).ObjRef = objRef
                                        CType(.ObjCtrl, UCSPVCheckBox).FaxDwpCode = objRef.FaxDWPCode
                                End Select

                                .ObjCtrl.Tag = objRef
                                .ObjCtrlRef = objRef
                                objRENVIVAN.objEngagement.arrRENVIVANPage(SourceDocCurPageIndex).AddRENVIVANReference(objRef)

                            End If
                        End If

                    End With
                Next

            End If


        Catch ex As Exception


            ' Errors are passed on unchanged to the caller.
            Throw ex

        End Try
' The GoTo in the panel-row branch jumps here, skipping every companion reference.
Hello:

    End Function

    ' Remove the references added by the system for fields connected with formula, once the amount
    ' field of their row loses its own.
    Public Sub RemoveReferenceForHasReferenceFields(ByRef objPanelRow As UCSPVCollapsePanelNew.PanelFaxRow, ByVal objAmountTextBox As UCSPVTextBox)
        ' Gathers candidate controls from the panel row or, without one, from the amount text
        ' box's parent. With neither there is nothing to remove.
        Dim arrCtrl As New ArrayList
        If objPanelRow Is Nothing Then
            If objAmountTextBox.Parent Is Nothing Then Exit Sub
            arrCtrl.AddRange(objAmountTextBox.Parent.Controls)
        Else
            For Each objCtrlPrp As UCSPVCollapsePanelNew.ControlProperties In objPanelRow.ObjArrCtrlPrp
                arrCtrl.Add(objCtrlPrp.ObjCtrl)
                ' Panel entries for HasReference "N" fields drop their reference link before the
                ' controls are cleared.
                If objCtrlPrp.ObjTemplateField.HasReference = "N" Then objCtrlPrp.ObjCtrlRef = Nothing
            Next
        End If
        For Each ctl As Control In arrCtrl
            ' The amount box itself and controls not tagged with a reference are left alone.
            If ctl Is objAmountTextBox OrElse Not TypeOf ctl.Tag Is RENVIVANReference Then Continue For
            Dim objRef As RENVIVANReference = ctl.Tag
            If TypeOf ctl Is UCSPVCheckBox AndAlso CType(ctl, UCSPVCheckBox).objTemplateField IsNot Nothing AndAlso CType(ctl, UCSPVCheckBox).objTemplateField.HasReference = "N" Then
                Dim objAmtCheckBox As UCSPVCheckBox = CType(ctl, UCSPVCheckBox)
                ' Each companion reference is marked deleted through RemoveReference, which also
                ' redraws the other views showing this page, once per reference.
                RemoveReference(objRef)
                ' The handler is detached while the box is unticked, so CheckUncheckValue does not
                ' respond to this programmatic change.
                RemoveHandler objAmtCheckBox.ObjCheckBox.CheckedChanged, AddressOf objAmtCheckBox.CheckUncheckValue
                objAmtCheckBox.ObjCheckBox.Checked = False
                AddHandler objAmtCheckBox.ObjCheckBox.CheckedChanged, AddressOf objAmtCheckBox.CheckUncheckValue
                objAmtCheckBox.Tag = Nothing
                objAmtCheckBox.ObjRef = Nothing
            ElseIf TypeOf ctl Is UCSPVTextBox AndAlso CType(ctl, UCSPVTextBox).objTemplateField IsNot Nothing AndAlso CType(ctl, UCSPVTextBox).objTemplateField.HasReference = "N" Then
                ' The text box is emptied and unlinked, so it can receive a new companion
                ' reference later.
                RemoveReference(objRef)
                CType(ctl, UCSPVTextBox).ObjTextBox.Text = ""
                ctl.Tag = Nothing
                CType(ctl, UCSPVTextBox).ObjRef = Nothing
            End If
        Next
    End Sub

    ''' <summary>
    ''' Creates a highlight reference for objRENVIVAN.AddTemplateField at the mouse point and links
    ''' it to the selected form control. Inside a collapse panel row it also assigns or spreads the
    ''' row number. The reference is added to the current page and by default drawn as the new
    ''' highlight that PictureBox1_MouseDown then resizes.
    ''' </summary>
    Private Function AddReference(Optional ByVal blnDrawReference As Boolean = True) As RENVIVANReference
        Dim intLeft As Integer
        Dim intTop As Integer
        Dim strMode As String
        Dim intFieldInstance As Integer = objRENVIVAN.FaxRowNumberAdd
        Dim objTempRef As RENVIVANReference

        If objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
            strMode = "P"
        ElseIf objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.Referencing Then
            strMode = "R"
        End If

        Dim objTemplatefield As RENVIVANTemplateField
        objTemplatefield = objRENVIVAN.AddTemplateField

        ' Mouse to page units: client X 300, picture offset 90 and 2 for the cursor give 208. With
        ' AutoScrollPosition X at -100 (scrolled 100 right) that becomes 308, which is 154 at 200
        ' percent.
        intLeft = PointToClient(MousePosition).X - intLeftPosition - 2
        intTop = PointToClient(MousePosition).Y - 2
        intLeft = ZoomCorrectionReverse(intLeft - AutoScrollPosition.X)
        intTop = ZoomCorrectionReverse(intTop - AutoScrollPosition.Y)

        ' Single-instance fields use instance 0 and all others the group instance. This replaces
        ' the FaxRowNumberAdd value read above.
        intFieldInstance = IIf(objTemplatefield.FaxFieldInstance = "S", 0, objTemplatefield.GroupInstance)

        Dim strDisplaySeq As String = objTemplatefield.DisplaySequence1 & intFieldInstance.ToString.PadLeft(12, " ") & objTemplatefield.DisplaySequence2

        ' The reference starts as a 15 by 15 unit box at the click point, which the resize drag
        ' then enlarges.
        objTempRef = New RENVIVANReference(RENVIVANReference.MaxReferenceID, objRENVIVAN.objEngagement.arrRENVIVANPage(SourceDocCurPageIndex).ID, 0, intLeft, _
                   intTop, intLeft + 15, intTop + 15, "", "", objTemplatefield.GroupInstance, objTemplatefield.FaxFormID, objTemplatefield.FaxFormFieldID, 0, _
                   "Y", _
                   String.Empty, _
                   "N", _
                   objTemplatefield.DataType, "N", objTemplatefield.GroupVerification, strMode, objTemplatefield.FaxDWPCode, 0, strDisplaySeq, objTemplatefield.RuleType1, objTemplatefield.Rule1, objTemplatefield.RuleTip1, objTemplatefield.RuleType2, objTemplatefield.Rule2, objTemplatefield.RuleTip2, objTemplatefield.RuleType3, objTemplatefield.Rule3, objTemplatefield.RuleTip3 _
                   , objTemplatefield.RuleType4, objTemplatefield.Rule4, objTemplatefield.RuleTip4, objTemplatefield.RuleType5, objTemplatefield.Rule5, objTemplatefield.RuleTip5, objTemplatefield.RuleType6, objTemplatefield.Rule6, objTemplatefield.RuleTip6 _
                   , objTemplatefield.RuleType7, objTemplatefield.Rule7, objTemplatefield.RuleTip7, objTemplatefield.RuleType8, objTemplatefield.Rule8, objTemplatefield.RuleTip8, objTemplatefield.RuleType9, objTemplatefield.Rule9, objTemplatefield.RuleTip9 _
                   , objTemplatefield.RuleType10, objTemplatefield.Rule10, objTemplatefield.RuleTip10, "", 0, objTemplatefield.PSIdentifier, objTemplatefield.LengthBeforeDecimal, objTemplatefield.LengthAfterDecimal, objTemplatefield.MaxLength, objTemplatefield.AcceptVarious, RENVIVANReference.ReferenceTypeEnum.HighLight, "")

        objTempRef.ProbableDuplicates = objTemplatefield.ProbableDuplicates
        objTempRef.DuplicatePageIds = String.Empty
        objTempRef.DuplicateOcrFieldID = 0
        objTempRef.IsAutoDuplicate = False
        objTempRef.IsAutoUnchecked = False
        objTempRef.IsDuplicate = String.Empty
        objTempRef.DuplicatePageID = 0
        objTempRef.OcrDuplicateFieldIds = String.Empty
        objTempRef.FaxFieldInstance = objTemplatefield.FaxFieldInstance

        objTempRef.Verified = "Y"
        objTempRef.Operation = OperationEnum.Inserted
        blnNewReference = True

        Dim blnFromPanel As Boolean = False
        ' Branches on the template field's control type name, compared ignoring case.
        Select Case LCase(objTemplatefield.Name)
            Case LCase("UCComboBox")
                If Not objRENVIVAN.ObjSelDropDown Is Nothing Then
                    Dim intFaxRowNumberOfSelDropDown As Integer = objRENVIVAN.ObjSelDropDown.FaxRowNumber

                    ' A control whose fourth parent is a UCSPVCollapsePanelNew belongs to a panel
                    ' row. Only then does the reference get a row number.
                    If Not objRENVIVAN.ObjSelDropDown.Parent.Parent.Parent.Parent Is Nothing Then
                        If LCase(objRENVIVAN.ObjSelDropDown.Parent.Parent.Parent.Parent.GetType.Name) = LCase("ucspvcollapsepanelnew") Then

                            blnFromPanel = True

                            ' An Integer compared with Nothing tests for 0, so a control without a
                            ' row number gets FaxRowNumberAdd + 1.
                            If objRENVIVAN.ObjSelDropDown.FaxRowNumber = Nothing Then
                                objRENVIVAN.ObjSelDropDown.FaxRowNumber = objRENVIVAN.FaxRowNumberAdd + 1
                            End If
                            objTempRef.FaxRowNumber = objRENVIVAN.ObjSelDropDown.FaxRowNumber
                        End If
                    End If
                    ' Here sequence 2 is padded to 12 characters and the reference ID is appended,
                    ' so two references of the same field on one row get distinct sequences.
                    strDisplaySeq = objTemplatefield.DisplaySequence1 & objTempRef.FaxRowNumber.ToString.PadLeft(12, " ") & objTemplatefield.DisplaySequence2.PadRight(12, " ").ToString() & objTempRef.ID.ToString

                    objTempRef.DisplaySequence = strDisplaySeq

                    objRENVIVAN.ObjSelDropDown.Tag = objTempRef
                    objRENVIVAN.ObjSelDropDown.ObjRef = objTempRef
                    objRENVIVAN.ObjSelDropDown.FaxDwpCode = objTempRef.FaxDWPCode

                    If blnFromPanel Then
                        ' A row number of 0 before this call marks a new row. The number is spread
                        ' to all its fields, and the row panel is cleared and rebuilt. The
                        ' selected control is then fetched again by reference ID, because the old
                        ' one was removed.
                        If intFaxRowNumberOfSelDropDown = Nothing Then
                            objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.SetRowNumberToAllField(intFaxRowNumberOfSelDropDown, objTempRef)

                            objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.Controls(1).Controls(1).Controls.Clear()

                            ' Zero placeholders are removed from the row list before the rows are
                            ' counted.
                            While objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.ObjFaxRowArr.Contains(0)
                                objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.ObjFaxRowArr.Remove(0)
                            End While
                            ' The page number keeps the integer part of (count - 1) / 10 + 1: 25
                            ' rows give 3.4, stored as 3, and 11 rows give 2. The invariant
                            ' culture guarantees the dot the code cuts at.
                            Dim i As Double = (objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.ObjFaxRowArr.Count - 1) / 10 + 1

                            Dim strPageNo As String = i.ToString(System.Globalization.CultureInfo.InvariantCulture)

                            If strPageNo.Contains(".") Then
                                objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.IntSelectedPageNo = strPageNo.Remove(strPageNo.IndexOf("."), strPageNo.Length - strPageNo.IndexOf("."))
                            Else
                                objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.IntSelectedPageNo = strPageNo
                            End If

                            objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.AddRemovePageNoLabel()
                            objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.PopulateRowPanel(objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel, True)
                            objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.CollapseAll(False, False, True)
                            objRENVIVAN.ObjSelDropDown = objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.GetControl(objTempRef.ID)
                            objRENVIVAN.ObjSelDropDown.HighlightReference(False)

                        Else
                            ' For an existing row, the reference is attached to this code's entry
                            ' in the row's control list.
                            Dim objCtrlPrp As UCSPVCollapsePanelNew.ControlProperties = objRENVIVAN.ObjSelDropDown.PanelRow.GetRefOfControl(objTempRef.FaxDWPCode)

                            If Not objCtrlPrp Is Nothing Then
                                objCtrlPrp.ObjCtrlRef = objTempRef
                            End If
                        End If
                    End If
                ElseIf Not objRENVIVAN.ObjSelDropDown Is Nothing Then
                    Dim intFaxRowNumberOfSelTextBox As Integer = objRENVIVAN.ObjSelDropDown.FaxRowNumber

                    If Not objRENVIVAN.ObjSelDropDown.Parent.Parent.Parent.Parent Is Nothing Then
                        If LCase(objRENVIVAN.ObjSelDropDown.Parent.Parent.Parent.Parent.GetType.Name) = LCase("ucspvcollapsepanelnew") Then

                            blnFromPanel = True

                            If objRENVIVAN.ObjSelDropDown.FaxRowNumber = Nothing Then
                                objRENVIVAN.ObjSelDropDown.FaxRowNumber = objRENVIVAN.FaxRowNumberAdd + 1
                            End If
                            objTempRef.FaxRowNumber = objRENVIVAN.ObjSelDropDown.FaxRowNumber
                        End If
                    End If
                    strDisplaySeq = objTemplatefield.DisplaySequence1 & objTempRef.FaxRowNumber.ToString.PadLeft(12, " ") & objTemplatefield.DisplaySequence2.PadRight(12, " ").ToString & objTempRef.ID.ToString
                    objTempRef.DisplaySequence = strDisplaySeq

                    objRENVIVAN.ObjSelDropDown.Tag = objTempRef
                    objRENVIVAN.ObjSelDropDown.FaxDwpCode = objTempRef.FaxDWPCode
                    objRENVIVAN.ObjSelDropDown.ObjRef = objTempRef
                    If blnFromPanel Then
                        If intFaxRowNumberOfSelTextBox = Nothing Then
                            objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.SetRowNumberToAllField(intFaxRowNumberOfSelTextBox, objTempRef)

                            objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.Controls(1).Controls(1).Controls.Clear()

                            While objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.ObjFaxRowArr.Contains(0)
                                objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.ObjFaxRowArr.Remove(0)
                            End While

                            Dim i As Double = (objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.ObjFaxRowArr.Count - 1) / 10 + 1

                            Dim strPageNo As String = i.ToString(System.Globalization.CultureInfo.InvariantCulture)

                            If strPageNo.Contains(".") Then
                                objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.IntSelectedPageNo = strPageNo.Remove(strPageNo.IndexOf("."), strPageNo.Length - strPageNo.IndexOf("."))
                            Else
                                objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.IntSelectedPageNo = strPageNo
                            End If

                            objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.AddRemovePageNoLabel()
                            objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.PopulateRowPanel(objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel, True)
                            objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.CollapseAll(False, False, True)
                            objRENVIVAN.ObjSelDropDown = objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.GetControl(objTempRef.ID)
                            objRENVIVAN.ObjSelDropDown.HighlightReference(False)

                        Else
                            Dim objCtrlPrp As UCSPVCollapsePanelNew.ControlProperties = objRENVIVAN.ObjSelDropDown.PanelRow.GetRefOfControl(objTempRef.FaxDWPCode)

                            If Not objCtrlPrp Is Nothing Then
                                objCtrlPrp.ObjCtrlRef = objTempRef
                            End If

                        End If
                    End If
                End If


            ' Text and date fields follow the same row logic. Their sequence appends the reference
            ' ID right-aligned in 12 characters and leaves sequence 2 unpadded.
            Case LCase("UCTextBox"), LCase("UCDTP")
                If Not objRENVIVAN.objSelTextBox Is Nothing Then
                    Dim intFaxRowNumberOfSelTextBox As Integer = objRENVIVAN.objSelTextBox.FaxRowNumber

                    If Not objRENVIVAN.objSelTextBox.Parent.Parent.Parent Is Nothing Then
                        If LCase(objRENVIVAN.objSelTextBox.Parent.Parent.Parent.Parent.GetType.Name) = LCase("ucspvcollapsepanelnew") Then

                            blnFromPanel = True

                            If objRENVIVAN.objSelTextBox.FaxRowNumber = Nothing Then
                                objRENVIVAN.objSelTextBox.FaxRowNumber = objRENVIVAN.FaxRowNumberAdd + 1
                            End If
                            objTempRef.FaxRowNumber = objRENVIVAN.objSelTextBox.FaxRowNumber
                        End If
                    End If
                    strDisplaySeq = objTemplatefield.DisplaySequence1 & objTempRef.FaxRowNumber.ToString.PadLeft(12, " ").ToString() & objTemplatefield.DisplaySequence2 & objTempRef.ID.ToString.PadLeft(12, " ")
                    objTempRef.DisplaySequence = strDisplaySeq

                    objRENVIVAN.objSelTextBox.Tag = objTempRef
                    objRENVIVAN.objSelTextBox.ObjRef = objTempRef
                    objRENVIVAN.objSelTextBox.FaxDwpCode = objTempRef.FaxDWPCode
                    If blnFromPanel Then
                        If intFaxRowNumberOfSelTextBox = Nothing Then
                            objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.SetRowNumberToAllField(intFaxRowNumberOfSelTextBox, objTempRef)

                            objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.Controls(1).Controls(1).Controls.Clear()

                            While objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.ObjFaxRowArr.Contains(0)
                                objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.ObjFaxRowArr.Remove(0)
                            End While
                            Dim i As Double = (objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.ObjFaxRowArr.Count - 1) / 10 + 1

                            Dim strPageNo As String = i.ToString(System.Globalization.CultureInfo.InvariantCulture)

                            If strPageNo.Contains(".") Then
                                objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.IntSelectedPageNo = strPageNo.Remove(strPageNo.IndexOf("."), strPageNo.Length - strPageNo.IndexOf("."))
                            Else
                                objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.IntSelectedPageNo = strPageNo
                            End If

                            objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.AddRemovePageNoLabel()
                            objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.PopulateRowPanel(objRENVIVAN.objSelTextBox.PanelRow.ParentPanel, True)
                            objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.CollapseAll(False, False, True)

                            ' The selected control is swapped for the rebuilt one only when the
                            ' row list holds more than 3 entries. Otherwise the control read
                            ' earlier stays selected and receives the Tag below.
                            If objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.ObjFaxRowArr.Count > 3 Then 'want to add 3 blank line in verification 
                                objRENVIVAN.objSelTextBox = objRENVIVAN.objSelTextBox.PanelRow.ParentPanel.GetControl(objTempRef.ID)
                                objRENVIVAN.objSelTextBox.HighlightReference(False)
                            End If

                            objRENVIVAN.objSelTextBox.Tag = objTempRef

                        Else
                            Dim objCtrlPrp As UCSPVCollapsePanelNew.ControlProperties = objRENVIVAN.objSelTextBox.PanelRow.GetRefOfControl(objTempRef.FaxDWPCode)

                            If Not objCtrlPrp Is Nothing Then
                                objCtrlPrp.ObjCtrlRef = objTempRef
                            End If
                        End If

                    Else
                        ' Outside a panel row, a field whose code appears under FaxDWPcodeAmt in
                        ' the tax-exempt table triggers the companion references.
                        If Not objRENVIVAN.dsTaxExemptCodes Is Nothing Then

                            Dim objTempRow() As DataRow = objRENVIVAN.dsTaxExemptCodes.Tables(0).Select("FaxDWPcodeAmt='" & objTempRef.FaxDWPCode & "'")
                            If objTempRow.Length > 0 Then
                                AddReferenceForHasReferenceFields(Nothing, objTemplatefield, objTempRef.FaxRowNumber)
                            End If
                        End If
                    End If
                ElseIf Not objRENVIVAN.ObjSelDropDown Is Nothing Then


                    ' With no text box selected, the selected drop-down takes the reference under
                    ' the drop-down rules.
                    Dim intCheckBoxObjFirstRowNo As Integer = 0

                    If Not objRENVIVAN.ObjSelDropDown Is Nothing Then
                        intCheckBoxObjFirstRowNo = objRENVIVAN.ObjSelDropDown.FaxRowNumber
                    End If

                    If Not objRENVIVAN.ObjSelDropDown.Parent.Parent.Parent.Parent Is Nothing Then
                        If LCase(objRENVIVAN.ObjSelDropDown.Parent.Parent.Parent.Parent.GetType.Name) = LCase("ucspvcollapsepanelnew") Then

                            blnFromPanel = True

                            If objRENVIVAN.ObjSelDropDown.FaxRowNumber = Nothing Then
                                objRENVIVAN.ObjSelDropDown.FaxRowNumber = objRENVIVAN.FaxRowNumberAdd + 1
                            End If
                            objTempRef.FaxRowNumber = objRENVIVAN.ObjSelDropDown.FaxRowNumber
                        End If
                    End If

                    strDisplaySeq = objTemplatefield.DisplaySequence1 & objTempRef.FaxRowNumber.ToString.PadLeft(12, " ") & objTemplatefield.DisplaySequence2.PadRight(12, " ").ToString() & objTempRef.ID.ToString
                    objTempRef.DisplaySequence = strDisplaySeq

                    objRENVIVAN.ObjSelDropDown.Tag = objTempRef
                    objRENVIVAN.ObjSelDropDown.FaxDwpCode = objTempRef.FaxDWPCode
                    objRENVIVAN.ObjSelDropDown.ObjRef = objTempRef
                    If blnFromPanel Then
                        If intCheckBoxObjFirstRowNo = Nothing Then
                            objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.SetRowNumberToAllField(intCheckBoxObjFirstRowNo, objTempRef)

                            objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.Controls(1).Controls(1).Controls.Clear()

                            While objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.ObjFaxRowArr.Contains(0)
                                objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.ObjFaxRowArr.Remove(0)
                            End While

                            Dim i As Double = (objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.ObjFaxRowArr.Count - 1) / 10 + 1

                            Dim strPageNo As String = i.ToString(System.Globalization.CultureInfo.InvariantCulture)

                            If strPageNo.Contains(".") Then
                                objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.IntSelectedPageNo = strPageNo.Remove(strPageNo.IndexOf("."), strPageNo.Length - strPageNo.IndexOf("."))
                            Else
                                objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.IntSelectedPageNo = strPageNo
                            End If

                            objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.AddRemovePageNoLabel()
                            objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.PopulateRowPanel(objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel, True)
                            objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.CollapseAll(False, False, True)
                            objRENVIVAN.ObjSelDropDown = objRENVIVAN.ObjSelDropDown.PanelRow.ParentPanel.GetControl(objTempRef.ID)
                            objRENVIVAN.ObjSelDropDown.HighlightReference(False)
                        Else
                            Dim objCtrlPrp As UCSPVCollapsePanelNew.ControlProperties = objRENVIVAN.ObjSelDropDown.PanelRow.GetRefOfControl(objTempRef.FaxDWPCode)

                            If Not objCtrlPrp Is Nothing Then
                                objCtrlPrp.ObjCtrlRef = objTempRef
                            End If
                        End If
                    End If
                End If


            ' Check box fields get the Tag before the row logic runs, and call HighlightReference
            ' with no argument after a rebuild.
            Case LCase("UCCheckBox")
                Dim intCheckBoxObjFirstRowNo As Integer = objRENVIVAN.ObjSelCheckBox.FaxRowNumber

                If Not objRENVIVAN.ObjSelCheckBox Is Nothing Then
                    objRENVIVAN.ObjSelCheckBox.Tag = objTempRef

                    If Not objRENVIVAN.ObjSelCheckBox.Parent.Parent.Parent Is Nothing Then
                        If LCase(objRENVIVAN.ObjSelCheckBox.Parent.Parent.Parent.Parent.GetType.Name) = LCase("ucspvcollapsepanelnew") Then
                            blnFromPanel = True
                            If objRENVIVAN.ObjSelCheckBox.FaxRowNumber = Nothing Then
                                objRENVIVAN.ObjSelCheckBox.FaxRowNumber = objRENVIVAN.FaxRowNumberAdd + 1
                            End If
                            objTempRef.FaxRowNumber = objRENVIVAN.ObjSelCheckBox.FaxRowNumber
                        End If
                    End If
                End If

                strDisplaySeq = objTemplatefield.DisplaySequence1 & objTempRef.FaxRowNumber.ToString.PadLeft(12, " ") & objTemplatefield.DisplaySequence2.PadRight(12, " ").ToString() & objTempRef.ID.ToString
                objTempRef.DisplaySequence = strDisplaySeq

                objRENVIVAN.ObjSelCheckBox.FaxDwpCode = objTempRef.FaxDWPCode
                objRENVIVAN.ObjSelCheckBox.ObjRef = objTempRef
                If blnFromPanel Then
                    If intCheckBoxObjFirstRowNo = Nothing Then
                        objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.SetRowNumberToAllField(intCheckBoxObjFirstRowNo, objTempRef)

                        objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.Controls(1).Controls(1).Controls.Clear()

                        While objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.ObjFaxRowArr.Contains(0)
                            objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.ObjFaxRowArr.Remove(0)
                        End While

                        Dim i As Double = (objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.ObjFaxRowArr.Count - 1) / 10 + 1

                        Dim strPageNo As String = i.ToString(System.Globalization.CultureInfo.InvariantCulture)

                        If strPageNo.Contains(".") Then
                            objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.IntSelectedPageNo = strPageNo.Remove(strPageNo.IndexOf("."), strPageNo.Length - strPageNo.IndexOf("."))
                        Else
                            objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.IntSelectedPageNo = strPageNo
                        End If

                        objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.AddRemovePageNoLabel()
                        objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.PopulateRowPanel(objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel, True)
                        objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.CollapseAll(False, False, True)
                        objRENVIVAN.ObjSelCheckBox = objRENVIVAN.ObjSelCheckBox.PanelRow.ParentPanel.GetControl(objTempRef.ID)
                        objRENVIVAN.ObjSelCheckBox.HighlightReference()
                    Else
                        Dim objCtrlPrp As UCSPVCollapsePanelNew.ControlProperties = objRENVIVAN.ObjSelCheckBox.PanelRow.GetRefOfControl(objTempRef.FaxDWPCode)

                        If Not objCtrlPrp Is Nothing Then
                            objCtrlPrp.ObjCtrlRef = objTempRef
                        End If

                    End If
                End If

        End Select
        ' The reference joins the page whether or not it is drawn. Drawing with blnIsNewAdded
        ' makes it objNewHighlight.
        objRENVIVAN.objEngagement.arrRENVIVANPage(SourceDocCurPageIndex).AddRENVIVANReference(objTempRef)

        If blnDrawReference Then
            DrawReference(objTempRef, True)
        End If
    End Function

    ''' <summary>
    ''' Adds a label with the superseded image near the top, centered on the page: a page 2000 wide
    ''' and a 400-pixel image give 1000 - 200 = 800 units, drawn at 400 pixels at 50 percent. Only
    ''' the position scales with zoom, not the image.
    ''' </summary>
    Public Sub AddSupercededStamp()
        Dim sStamp As Label = New Label()
        sStamp.Top = ZoomCorrection(1)
        sStamp.Font = New Font(sStamp.Font.FontFamily, sStamp.Font.Size, FontStyle.Bold)
        sStamp.TextAlign = ContentAlignment.MiddleCenter
        sStamp.Image = New Bitmap(Me.GetType().Assembly.GetManifestResourceStream("WELLETIX.SupersededNew.gif"))
        sStamp.Width = sStamp.Image.Width
        sStamp.Height = sStamp.Image.Height
        sStamp.Left = ZoomCorrection(objPage.Width / 2 - sStamp.Width / 2)

        PictureBox1.Controls.Add(sStamp)
        sStamp.BringToFront()
    End Sub

    ''' <summary>
    ''' Runs when an overlay is selected or moved. It pulls the overlay back inside PictureBox1,
    ''' stores all four edges on its reference in page units, and marks an unaffected reference
    ''' Modified unless it needs a lock.
    ''' </summary>
    Public Sub SelectReference(ByVal objControl As Object)
        Try


            ' Nothing happens while values are being populated or after a validation has failed.
            If objRENVIVAN.blnPopulatevalue Then Exit Sub
            If objRENVIVAN.blnIsAnyValidationFailed Then Exit Sub
            objSelReference = objControl.Tag

            Dim intLeftCorrectionFactor As Integer = 0
            Dim intTopCorrectionFactor As Integer = 0
            Dim intRightCorrectionFactor As Integer = PictureBox1.Width
            Dim intBottomCorrectionFactor As Integer = PictureBox1.Height

            ' Right and bottom overflow are corrected before left and top, so an overlay larger
            ' than the picture ends up at 0.
            If objControl.Left + objControl.Width > intRightCorrectionFactor Then
                objControl.Left = intRightCorrectionFactor - objControl.Width
            End If

            If objControl.Top + objControl.Height > intBottomCorrectionFactor Then
                objControl.Top = intBottomCorrectionFactor - objControl.Height
            End If

            If objControl.Left < intLeftCorrectionFactor Then
                objControl.Left = intLeftCorrectionFactor
            End If

            If objControl.Top < intTopCorrectionFactor Then
                objControl.Top = intTopCorrectionFactor
            End If

            objSelReference.Left = ZoomCorrectionReverse(objControl.Left)
            objSelReference.Top = ZoomCorrectionReverse(objControl.Top)
            objSelReference.Right = ZoomCorrectionReverse(objControl.right)
            objSelReference.Bottom = ZoomCorrectionReverse(objControl.bottom)


            ' Stored Left and Top stay at 1 or more, because DrawReference drops highlights whose
            ' Left is 0 or less.
            If objSelReference.Left <= intLeftCorrectionFactor Then
                objSelReference.Left = intLeftCorrectionFactor + 1
            End If


            If objSelReference.Top <= intTopCorrectionFactor Then
                objSelReference.Top = intTopCorrectionFactor + 1
            End If


            If Not objRENVIVAN.ReferenceNeedsLock(objSelReference) Then
                ' Only Unaffected references become Modified; Inserted and Deleted ones keep their
                ' state.
                If objSelReference.Operation = PVPLibrary.RENVIVANReference.OperationEnum.Unaffected Then
                    objSelReference.Operation = PVPLibrary.RENVIVANReference.OperationEnum.Modified
                End If
            End If

            ' In referencing mode the form is not synced. Otherwise the matching form field is
            ' selected.
            If objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.Referencing Then
            Else
                objRENVIVAN.SelectFormFromSourceDoc(objSelReference)
            End If
            ' All other overlays are deselected and this one is highlighted.
            DeSelectAllReferences(objSelReference.ID)
        Catch ex As Exception
            WriteErrorInFile(ex, False, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Highlights the overlay of objRef on the page already shown and scrolls so that it is
    ''' visible. Nothing scrolls when objRef has no overlay on this page.
    ''' </summary>
    Public Sub SelectReferenceFromOutside(ByVal objRef As RENVIVANReference)
        Dim intLeftValue As Integer
        Dim intTopValue As Integer
        ' For the primary view, passing the current index makes GoToPage return without reloading.
        GoToPage(SourceDocCurPageIndex)
        Dim objControl As Control
        objControl = DeSelectAllReferences(objRef.ID)
        If Not objControl Is Nothing Then
            If objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.DataEntry Then
                ' Data entry always scrolls so that the overlay's top sits 20 pixels below the top
                ' of the view.
                If Not objControl.Top <= 20 Then
                    intTopValue = objControl.Top - 20
                Else
                    intTopValue = 0
                End If
                ' The horizontal position is kept while the left edge lies inside the visible
                ' width less 20; otherwise the view scrolls to 100 pixels left of it. Scrolled 300
                ' right, an overlay at 250 is outside, giving 150.
                If 0 - AutoScrollPosition.X < objControl.Left And Width - 20 - AutoScrollPosition.X > objControl.Left Then
                    intLeftValue = 0 - AutoScrollPosition.X
                ElseIf objControl.Left > 100 Then
                    intLeftValue = objControl.Left - 100
                Else
                    intLeftValue = 0
                End If


            Else

                ' Other modes keep the vertical position while the bottom edge less 20 is visible;
                ' otherwise they scroll to that point.
                If 0 - AutoScrollPosition.Y < objControl.Bottom - 20 And Height - 20 - AutoScrollPosition.Y > objControl.Bottom - 20 Then
                    intTopValue = 0 - AutoScrollPosition.Y
                ElseIf objControl.Bottom > 20 Then
                    intTopValue = objControl.Bottom - 20
                Else
                    intTopValue = 0
                End If

                If 0 - AutoScrollPosition.X < objControl.Left And Width - 20 - AutoScrollPosition.X > objControl.Left Then
                    intLeftValue = 0 - AutoScrollPosition.X
                ElseIf objControl.Left > 100 Then
                    intLeftValue = objControl.Left - 100
                Else
                    intLeftValue = 0
                End If
            End If
            ' The setter takes positive offsets, although the getter reports negative ones.
            AutoScrollPosition = New System.Drawing.Point(intLeftValue, intTopValue)
        End If

    End Sub

    ''' <summary>
    ''' Clears the selection of every tagged overlay and selects the highlight whose reference ID
    ''' equals intRefID, returning it. The result is Nothing when intRefID is 0 or no highlight
    ''' matches. Sticky notes are only deselected.
    ''' </summary>
    Public Function DeSelectAllReferences(Optional ByVal intRefID As Integer = 0) As Control
        For Each ctl As Object In PictureBox1.Controls
            If TypeOf ctl.tag Is RENVIVANReference Then
                Dim objRef As RENVIVANReference
                objRef = CType(ctl.tag, RENVIVANReference)
                If Not objRef Is Nothing Then
                    If objRef.RefType = ReferenceTypeEnum.StickyNote Then
                        ctl.DeSelectReference()
                    Else
                        CType(ctl, UCSPVHighlight).SelectDeselectLabel(0)
                        If intRefID > 0 Then
                            If intRefID = objRef.ID Then
                                CType(ctl, UCSPVHighlight).SelectDeselectLabel(1)
                                DeSelectAllReferences = ctl
                            End If

                        End If
                    End If
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Recolors the overlay of objRef and then scrolls to it as SelectReferenceFromOutside does,
    ''' except that outside data entry the top edge decides instead of the bottom.
    ''' </summary>
    Public Sub ChangeReferenceColor(ByVal objRef As RENVIVANReference)
        Dim intLeftValue As Integer
        Dim intTopValue As Integer
        Dim blnIsReviewed As Boolean = False
        ' A reference counts as reviewed when it is auto-verified, verified as "Y" or "S", or has
        ' UnCertainChar 0.
        Dim blnIsVerified As Boolean = objRef.AutoVerified = "Y" Or objRef.Verified = "Y" Or objRef.Verified = "S" Or objRef.UnCertainChar = 0
        If blnIsVerified Then blnIsReviewed = True
        GoToPage(SourceDocCurPageIndex)
        Dim objControl As Control
        ' GetControl returns Nothing when this page has no overlay with the reference's ID.
        objControl = GetControl(objRef.ID)
        CType(objControl, UCSPVHighlight).ChangeColor(blnIsReviewed)
        If objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.DataEntry Then
            If Not objControl.Top <= 20 Then
                intTopValue = objControl.Top - 20
            Else
                intTopValue = 0
            End If
            If 0 - AutoScrollPosition.X < objControl.Left And Width - 20 - AutoScrollPosition.X > objControl.Left Then
                intLeftValue = 0 - AutoScrollPosition.X
            ElseIf objControl.Left > 100 Then
                intLeftValue = objControl.Left - 100
            Else
                intLeftValue = 0
            End If


        Else
            If 0 - AutoScrollPosition.Y < objControl.Top - 20 And Height - 20 - AutoScrollPosition.Y > objControl.Top - 20 Then
                intTopValue = 0 - AutoScrollPosition.Y
            ElseIf objControl.Top > 20 Then
                intTopValue = objControl.Top - 20
            Else
                intTopValue = 0
            End If
            If 0 - AutoScrollPosition.X < objControl.Left And Width - 20 - AutoScrollPosition.X > objControl.Left Then
                intLeftValue = 0 - AutoScrollPosition.X
            ElseIf objControl.Left > 100 Then
                intLeftValue = objControl.Left - 100
            Else
                intLeftValue = 0
            End If
        End If

        AutoScrollPosition = New System.Drawing.Point(intLeftValue, intTopValue)
    End Sub

    ''' <summary>
    ''' After a move, the other views showing this page are redrawn once here, not on every
    ''' DragOver.
    ''' </summary>
    Private Sub UCSPVSourceDoc_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Try
            If blnIsRedrawRequired Then
                RedrawAllConcernedSourceDocumentsVW()
                blnIsRedrawRequired = False
            End If
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    Private Sub UCSPVSourceDoc_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver
        Try
            Dim objUC As UserControl
            ' Only the first format the drag data offers is checked. A highlight or sticky note is
            ' moved so that the grab offset from DragEnter stays under the cursor.
            If e.Data.GetFormats(False)(0) = "WELLETIX.UCSPVHighlight" Then
                objUC = e.Data.GetData(GetType(UCSPVHighlight))
            ElseIf e.Data.GetFormats(False)(0) = "WELLETIX.UCSPVStickyNote" Then
                objUC = e.Data.GetData(GetType(UCSPVStickyNote))
            End If

            If Not objUC Is Nothing Then
                objUC.Left = PointToClient(New Point(e.X - AutoScrollPosition.X, e.Y - AutoScrollPosition.Y)).X - intDragPositionX
                objUC.Top = PointToClient(New Point(e.X - AutoScrollPosition.X, e.Y - AutoScrollPosition.Y)).Y - intDragPositionY
                ' A position of 0 becomes 1, in line with the rule that coordinates stay at 1 or
                ' more.
                If objUC.Left = 0 Then
                    objUC.Left = 1
                End If
                If objUC.Top = 0 Then
                    objUC.Top = 1
                End If

                blnIsRedrawRequired = True
            End If
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try

    End Sub

    ''' <summary>
    ''' Accepts only highlight and sticky-note data, as a move. For either, it records the cursor's
    ''' offset inside the dragged overlay for DragOver.
    ''' </summary>
    Private Sub UCSPVSourceDoc_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        Try
            If e.Data.GetDataPresent(GetType(UCSPVHighlight)) Then
                e.Effect = DragDropEffects.Move
                ' AutoScrollPosition is negative when scrolled, so subtracting it adds the scroll
                ' offset and gives a point in the scrolled content.
                intDragPositionX = PointToClient(New Point(e.X - AutoScrollPosition.X, e.Y - AutoScrollPosition.Y)).X - e.Data.GetData(GetType(UCSPVHighlight)).Left
                intDragPositionY = PointToClient(New Point(e.X - AutoScrollPosition.X, e.Y - AutoScrollPosition.Y)).Y - e.Data.GetData(GetType(UCSPVHighlight)).Top
            ElseIf e.Data.GetDataPresent(GetType(UCSPVStickyNote)) Then
                e.Effect = DragDropEffects.Move
                intDragPositionX = PointToClient(New Point(e.X - AutoScrollPosition.X, e.Y - AutoScrollPosition.Y)).X - e.Data.GetData(GetType(UCSPVStickyNote)).Left
                intDragPositionY = PointToClient(New Point(e.X - AutoScrollPosition.X, e.Y - AutoScrollPosition.Y)).Y - e.Data.GetData(GetType(UCSPVStickyNote)).Top
            Else
                e.Effect = DragDropEffects.None
                intDragPositionX = 0
                intDragPositionY = 0
            End If
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try

    End Sub

    ''' <summary>
    ''' Marks a reference deleted and disposes its overlay if one was drawn. It defaults to the
    ''' selected reference and does nothing when neither exists. The reference stays in the page
    ''' array with Operation Deleted, which DrawReference skips.
    ''' </summary>
    Public Sub RemoveReference(Optional ByRef objRef As RENVIVANReference = Nothing)
        If objSelReference Is Nothing And objRef Is Nothing Then
            Exit Sub
        Else
            If objRef Is Nothing Then
                objRef = objSelReference
            End If
            If objRef.RefType = ReferenceTypeEnum.StickyNote Then
                If Not objRef.Operation = OperationEnum.Deleted Then
                    Dim objSNote As Control
                    objSNote = GetControl(objRef.ID)
                    If objNewHighlight Is objSNote Then
                        objNewHighlight = Nothing
                    End If
                    If Not objSNote Is Nothing Then
                        objSNote.Dispose()
                    End If
                    objRef.Operation = OperationEnum.Deleted

                    objSelReference = Nothing

                End If
            Else
                ' A highlight that is already deleted, or whose Left or Bottom is not above 0, has
                ' no overlay, so it is only marked.
                If Not objRef.Operation = OperationEnum.Deleted And objRef.Left > 0 And objRef.Bottom > 0 Then
                    Dim ctlRef As Control
                    ctlRef = GetControl(objRef.ID)
                    If Not ctlRef Is Nothing Then
                        If objNewHighlight Is ctlRef Then
                            objNewHighlight = Nothing
                        End If
                        ctlRef.Dispose()
                    End If
                    objRef.Operation = OperationEnum.Deleted

                    objSelReference = Nothing
                Else
                    objRef.Operation = OperationEnum.Deleted
                End If
            End If

            ' The other views showing this page redraw, so the removal shows everywhere.
            RedrawAllConcernedSourceDocumentsVW()
        End If
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Try
            PictureBox1.Focus()
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        Try
            Dim objRef As RENVIVANReference
            Dim blnIsCheckBox As Boolean = False


            blnIsCheckBox = False
            Try
                ' Makes this view the one objRENVIVAN treats as the current source document.
                objRENVIVAN.objSD = Me
            Catch ex As Exception
                WriteErrorInFile(ex, True, 0)
            End Try

            ' A click places a new field highlight when AddTemplateField is set, or a sticky note
            ' when AddStickyNote equals "StickyNote" ignoring case; otherwise it does nothing
            ' here.
            If Not objRENVIVAN.AddTemplateField Is Nothing Then
                blnResize = True
                ' The new highlight's resize handle receives this same mouse-down, so dragging
                ' from the click point sizes the box until MouseUp.
                AddReference()
                objNewHighlight.objPictureResize.BringToFront()
                objNewHighlight.objPictureResize.Focus()
                objNewHighlight.HighlightResize_MouseDown(objNewHighlight.objPictureResize, e)
                If Not objRENVIVAN.objSelTextBox Is Nothing Then
                    objRef = objRENVIVAN.objSelTextBox.Tag
                    blnIsCheckBox = True
                End If
                ' The selected form control's add-reference button is reset and the selection
                ' cleared.
                Select Case LCase(objRENVIVAN.AddTemplateField.Name)
                    Case LCase("UCComboBox")
                        If Not objRENVIVAN.objSelTextBox Is Nothing Then
                            objRENVIVAN.objSelTextBox.ChangeAddRefButton()
                            objRENVIVAN.objSelTextBox = Nothing
                        ElseIf Not objRENVIVAN.ObjSelDropDown Is Nothing Then
                            objRENVIVAN.ObjSelDropDown.ChangeAddRefButton()
                            objRENVIVAN.ObjSelDropDown = Nothing
                        End If
                    Case LCase("UCTextBox"), LCase("UCDTP")
                        If Not objRENVIVAN.objSelTextBox Is Nothing Then
                            objRENVIVAN.objSelTextBox.ChangeAddRefButton()
                            objRENVIVAN.objSelTextBox = Nothing
                        ElseIf Not objRENVIVAN.ObjSelDropDown Is Nothing Then
                            If Not objRENVIVAN.ObjSelDropDown Is Nothing Then
                                objRef = objRENVIVAN.ObjSelDropDown.Tag
                                blnIsCheckBox = True
                            End If
                            objRENVIVAN.ObjSelDropDown.ChangeAddRefButton()
                            objRENVIVAN.ObjSelDropDown = Nothing
                        End If
                    Case LCase("UCCheckBox")
                        objRENVIVAN.ObjSelCheckBox.ChangeAddRefButton()
                        objRENVIVAN.ObjSelCheckBox = Nothing
                End Select

                objRENVIVAN.objSD.Cursor = System.Windows.Forms.Cursors.Default
                ' The other views on this page redraw, and every view drops the placement cursor.
                RedrawAllConcernedSourceDocumentsVW()
                For Each ctlRef As UCSPVSourceDoc In objRENVIVAN.SourceDocChildren
                    ctlRef.Cursor = System.Windows.Forms.Cursors.Default
                Next


            ElseIf objRENVIVAN.AddStickyNote.ToLower = "StickyNote".ToLower Then
                Try
                    AddStickyNote()
                    RedrawAllConcernedSourceDocumentsVW()
                    For Each ctlRef As UCSPVSourceDoc In objRENVIVAN.SourceDocChildren
                        ctlRef.Cursor = System.Windows.Forms.Cursors.Default
                    Next

                Catch
                Finally
                    ' Sticky-note mode is cleared in Finally, so one click adds at most one note,
                    ' even if adding it failed.
                    objRENVIVAN.AddStickyNote = ""
                    objRENVIVAN.objSD.Cursor = System.Windows.Forms.Cursors.Default
                End Try
            End If

        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        Finally

        End Try

    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Try
            ' While a new highlight is being sized, mouse moves are passed to its resize handle.
            If blnResize Then
                If Not objNewHighlight Is Nothing Then
                    objNewHighlight.HighlightResize_MouseMove(objNewHighlight.objPictureResize, e)
                End If
            End If
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        Try
            ' The resize ends on mouse-up, and the flag is cleared even when no resize was
            ' running.
            If blnResize Then
                objNewHighlight.HighlightResize_MouseUp(objNewHighlight.objPictureResize, e)
            End If
            blnResize = False
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first overlay in PictureBox1 tagged with a reference of this ID, or Nothing when
    ''' none matches.
    ''' </summary>
    Private Function GetControl(ByVal intRefID As Integer) As Control
        For Each ctl As Object In PictureBox1.Controls
            If TypeOf ctl.tag Is RENVIVANReference Then
                Dim objRef As RENVIVANReference
                objRef = CType(ctl.tag, RENVIVANReference)
                If Not objRef Is Nothing Then
                    If intRefID = objRef.ID Then
                        Return ctl
                    End If
                End If
            End If
        Next
    End Function

    Private Sub objPictureClose_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try


            ' The three message controls are removed and disposed, and the flag stops Zoom from
            ' re-adding them. AddMessageWindowToSourceDoc recreates them if it runs again.
            PictureBox1.Controls.Remove(lblMessageWindowHeaderLabel)
            PictureBox1.Controls.Remove(objPictureClose)
            PictureBox1.Controls.Remove(txtMessageWindow)
            PictureBox1.Refresh()
            lblMessageWindowHeaderLabel.Dispose()
            objPictureClose.Dispose()
            txtMessageWindow.Dispose()
            blnIsMessageWindowClosedByUser = True
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Creates a sticky-note reference at the mouse point using the same pixel-to-page conversion
    ''' as AddReference. It is sized 100 by 100 page units with the engagement's note font size,
    ''' added to the current page, then drawn and selected. Errors are logged rather than thrown.
    ''' </summary>
    Private Function AddStickyNote(Optional ByVal blnDrawReference As Boolean = True) As RENVIVANReference
        Try
            Dim intLeft As Integer
            Dim intTop As Integer
            Dim strMode As String = ""
            Dim strSnoteAddedBy As String = ""
            Dim objTempRef As RENVIVANReference

            If objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.Referencing Then
                strMode = "R"
            ElseIf objRENVIVAN.OperationType = RENVIVANContainer.OperationTypeEnum.SPVerification Then
                strMode = "P"
            End If

            intLeft = PointToClient(MousePosition).X - intLeftPosition - 2
            intTop = PointToClient(MousePosition).Y - 2
            intLeft = ZoomCorrectionReverse(intLeft - AutoScrollPosition.X)
            intTop = ZoomCorrectionReverse(intTop - AutoScrollPosition.Y)

            ' The author text is the user label followed by the server time in parentheses;
            ' GetLocalTime later parses the part after "(".
            strSnoteAddedBy = GetSNoteUserName() & " (" & objRENVIVAN.GetServerTime() & ")"

            objTempRef = New RENVIVANReference(RENVIVANReference.MaxReferenceID, objRENVIVAN.objEngagement.arrRENVIVANPage(SourceDocCurPageIndex).ID, 0, intLeft, intTop, intLeft + 100, intTop + 100, _
                "", "", 0, 0, 0, 0, "Y", String.Empty, "N", _
                RENVIVANReference.DataTypeEnum.SN, "", "", strMode, "", 0, _
                "", "", "", "", "", "", "", "", "", "", _
                "", "", "", "", "", "", "", "", "", "", _
                "", "", "", "", "", "", "", "", "", "", _
                "", "", 0, "", _
                0, 0, 0, False, RENVIVANReference.ReferenceTypeEnum.StickyNote, strSnoteAddedBy)
            objTempRef.Verified = "Y"

            objTempRef.SNFontSize = objRENVIVAN.objEngagement.StickyNoteFontSize

            objTempRef.Operation = OperationEnum.Inserted
            blnNewReference = True
            objRENVIVAN.objEngagement.arrRENVIVANPage(SourceDocCurPageIndex).AddRENVIVANReference(objTempRef)
            If blnDrawReference Then
                DrawReference(objTempRef, True)
            End If
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Function

    ''' <summary>
    ''' Takes everything after the first "(", drops its last character, the closing parenthesis, and
    ''' parses the rest as a date. It adds objRENVIVAN.GetTimeDifference() seconds, then rebuilds
    ''' the text from the prefix through "(" plus the time formatted MMM dd yyyy hh:mm tt. Empty
    ''' input returns an empty string, and text that is not a date throws from CDate.
    ''' </summary>
    Public Function GetLocalTime(ByVal strServerTime As String) As String
        If strServerTime.Length > 0 Then
            Dim dateServerTime As Date
            Dim strTimePart As String = Mid(strServerTime, InStr(strServerTime, "(") + 1)
            strTimePart = Mid(strTimePart, 1, strTimePart.Length - 1)
            dateServerTime = CDate(strTimePart)
            dateServerTime = DateAdd(DateInterval.Second, objRENVIVAN.GetTimeDifference(), dateServerTime)
            strTimePart = Format(dateServerTime, "MMM dd yyyy hh:mm tt")
            Return Mid(strServerTime, 1, InStr(strServerTime, "(")) & strTimePart & ")"
        End If
        Return ""
    End Function
    Public Function GetSNoteUserName() As String
        ' Without a user name the generic note label is used. Service-center users get a fixed
        ' label instead of their own name.
        If Not objRENVIVAN.objEngagement.UserName Is Nothing AndAlso objRENVIVAN.objEngagement.UserName <> String.Empty Then
            If objRENVIVAN.FromServiceCenter Then
                Return "SylaNex"
            Else
                Return objRENVIVAN.objEngagement.UserName
            End If
        Else
            Return "Sticky Note"
        End If
    End Function

    ''' <summary>
    ''' Redraws the references of the other views. With a comma-separated index list, each view
    ''' whose page index is in the list redraws; without one, each view on the same page as this
    ''' one. This view itself is never redrawn here.
    ''' </summary>
    Public Sub RedrawAllConcernedSourceDocumentsVW(Optional ByVal strCommaSeparatedPageIndicesToRefresh As String = "")
        Dim strArrSelPageIndices() As String = Split(strCommaSeparatedPageIndicesToRefresh, ",", , CompareMethod.Text)
        For Each ctl As Control In objRENVIVAN.SourceDocChildren
            If TypeOf ctl Is UCSPVSourceDoc Then
                If Not ctl.Equals(Me) Then
                    If strCommaSeparatedPageIndicesToRefresh.Length > 0 Then
                        For intIndex As Integer = 0 To strArrSelPageIndices.Length - 1
                            ' Each list element is converted to a number for the comparison, so
                            ' the list has to hold integers.
                            If CType(ctl, UCSPVSourceDoc).SourceDocCurPageIndex = strArrSelPageIndices(intIndex) Then
                                CType(ctl, UCSPVSourceDoc).RedrawReferences()
                            End If
                        Next
                    Else
                        If CType(ctl, UCSPVSourceDoc).SourceDocCurPageIndex = SourceDocCurPageIndex Then
                            CType(ctl, UCSPVSourceDoc).RedrawReferences()
                        End If
                    End If

                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Applies the same per-view rotation as RotateAllConcernedSourceDocuments.
    ''' </summary>
    Private Sub RotateAllConcernedSourceDocumentsVW(ByVal intDegree As Integer)
        For Each ctl As Control In objRENVIVAN.SourceDocChildren
            If TypeOf ctl Is UCSPVSourceDoc Then
                If Not ctl.Equals(Me) AndAlso CType(ctl, UCSPVSourceDoc).SourceDocCurPageIndex = SourceDocCurPageIndex Then
                    CType(ctl, UCSPVSourceDoc).RotatePage(intDegree, 0.0)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Turns the image of every other view on the same page by the same delta. It calls RotatePage,
    ''' not Rotate, so the page record is not rotated a second time.
    ''' </summary>
    Private Sub RotateAllConcernedSourceDocuments(ByVal intDegree As Integer)
        For Each ctl As Control In objRENVIVAN.SourceDocChildren
            If TypeOf ctl Is UCSPVSourceDoc Then
                If Not ctl.Equals(Me) AndAlso CType(ctl, UCSPVSourceDoc).SourceDocCurPageIndex = SourceDocCurPageIndex Then
                    CType(ctl, UCSPVSourceDoc).RotatePage(intDegree, 0.0)
                End If
            End If
        Next
    End Sub

    Public Sub UpdateMyNavigateCounter(Optional ByVal SetFirstPage As Boolean = True)
        ' Purpose: Update myNavigate counter
        Try
            ' Only runs when hosted in a SourceDocImageViewerForVW. The form updates its counter,
            ' and the page total then comes from objRENVIVAN.objTB.totalpages instead of the count
            ' made on Load.
            If Not Me.ParentForm Is Nothing AndAlso TypeOf Me.ParentForm Is SourceDocImageViewerForVW Then
                Dim scrn As SourceDocImageViewerForVW = Me.ParentForm
                scrn.UpdateMyNavigateCounter(SetFirstPage)
                intNoOfPages = objRENVIVAN.objTB.totalpages
            End If
        Catch ex As Exception
            WriteErrorInFile(ex, False, 0)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the reference array last loaded by Zoom or RedrawReferences; before either has run
    ''' it is Nothing.
    ''' </summary>
    Public Function GetCurrentRENVIVANReferenceArr() As RENVIVANReference()
        Return arrReference
    End Function
End Class

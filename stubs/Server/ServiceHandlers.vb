' Part of the SOAP stand-in server (stubs/Server): the work behind the web methods. A method here named like a
' proxy's web method, with as many parameters, answers it; every other web method gets Keep's plain answer.
' What clients save is kept in memory; the page images are PNG files the server draws into its own folder.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports PVPLibrary

Public Class ServiceHandlers
    Private Shared ReadOnly KeepVerbs() As String = {"Save", "Update", "Add", "Insert"}
    Private Shared ReadOnly ReturnVerbs() As String = {"Get", "Populate"}

    Private objMarshal As New EvriFen.DORLEVIKMarshalling
    Private objSeed As SeedLoader
    Private strPageFolder As String
    ''' <summary>
    ''' Each engagement as last saved (or seeded), compressed as the client sends it. A save carries no
    ''' templates, form types or document types, so those come from the seeded engagement in htSeeded.
    ''' </summary>
    Private htEngagements As New Dictionary(Of Integer, Byte())
    Private htSeeded As New Dictionary(Of Integer, Engagement)
    ''' <summary>
    ''' What Keep was sent, by subject and engagement ("Ratings|1001").
    ''' </summary>
    Private htKept As New Dictionary(Of String, Object())(StringComparer.OrdinalIgnoreCase)

    Public Sub New(ByVal strSeedFile As String, ByVal strFolder As String)
        objSeed = New SeedLoader(strSeedFile)
        strPageFolder = Path.Combine(strFolder, "pages")
        Directory.CreateDirectory(strPageFolder)
        For Each objEng As Engagement In objSeed.Engagements
            htSeeded(objEng.ID) = objEng
            For Each objPage As RENVIVANPage In objEng.arrRENVIVANPage
                If Not objPage Is Nothing Then File.WriteAllBytes(PageFile(objEng.ID, objPage.ID), SeedLoader.DrawPage(objEng, objPage))
            Next
            Dim objCopy As Engagement = objMarshal.Clone(objEng)
            objCopy.arrSPVOCRTemplate = Nothing
            objCopy.arrSPVOCRSourceTemplate = Nothing
            objCopy.arrRENVIVANFormType = Nothing
            objCopy.arrRENVIVANDocumentType = Nothing
            htEngagements(objEng.ID) = objMarshal.CompressEngagement(objCopy)
        Next
    End Sub

    ''' <summary>
    ''' Runs the method of this class that answers the web method, or Keep.
    ''' </summary>
    Public Function Invoke(ByVal objContract As MethodInfo, ByVal arrArgs() As Object) As Object
        Dim objHandler As MethodInfo = Me.GetType().GetMethods(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly) _
            .FirstOrDefault(Function(m) m.Name = objContract.Name AndAlso m.GetParameters().Length = arrArgs.Length)
        If objHandler Is Nothing Then Return Keep(objContract, arrArgs)
        Return Reply(objContract, objHandler.Invoke(Me, arrArgs))
    End Function

    ''' <summary>
    ''' The plain answer: what a Save/Update/Add/Insert call is sent is kept under its subject (the name
    ''' without the verb) and engagement, and a kept Boolean save answers True; a Get/Populate call of that
    ''' subject gets back the kept argument of its return type, or else the data set seeded under its subject
    ''' (and engagement), rows filtered by the arguments named like their columns. Anything else answers the
    ''' empty value of the declared return type, packed as the wrapper unpacks it.
    ''' </summary>
    Public Function Keep(ByVal objContract As MethodInfo, ByVal arrArgs() As Object) As Object
        Dim arrParams() As ParameterInfo = objContract.GetParameters()
        Dim strEng As String = ""
        For i As Integer = 0 To arrParams.Length - 1
            If arrParams(i).Name.IndexOf("eng", StringComparison.OrdinalIgnoreCase) >= 0 AndAlso (TypeOf arrArgs(i) Is Integer OrElse TypeOf arrArgs(i) Is Long) Then
                strEng = CStr(arrArgs(i))
                Exit For
            End If
        Next
        Dim strKeepVerb As String = KeepVerbs.FirstOrDefault(Function(v) objContract.Name.StartsWith(v, StringComparison.OrdinalIgnoreCase))
        Dim strReturnVerb As String = ReturnVerbs.FirstOrDefault(Function(v) objContract.Name.StartsWith(v, StringComparison.OrdinalIgnoreCase))
        SyncLock htKept
            If Not strKeepVerb Is Nothing Then
                htKept(objContract.Name.Substring(strKeepVerb.Length) & "|" & strEng) = arrArgs
                If objContract.ReturnType Is GetType(Boolean) Then Return True
            ElseIf Not strReturnVerb Is Nothing AndAlso htKept.ContainsKey(objContract.Name.Substring(strReturnVerb.Length) & "|" & strEng) Then
                For Each objArg As Object In htKept(objContract.Name.Substring(strReturnVerb.Length) & "|" & strEng)
                    If Not objArg Is Nothing AndAlso Not TypeOf objArg Is String AndAlso objContract.ReturnType.IsInstanceOfType(objArg) Then Return objArg
                Next
            End If
        End SyncLock
        If strReturnVerb Is Nothing Then Return Reply(objContract, Nothing)
        Dim strSubject As String = objContract.Name.Substring(strReturnVerb.Length)
        If objSeed.DataSets.ContainsKey(strSubject & "|" & strEng) Then strSubject = strSubject & "|" & strEng
        If Not objSeed.DataSets.ContainsKey(strSubject) Then Return Reply(objContract, Nothing)
        Dim ds As DataSet = objSeed.DataSets(strSubject).Copy()
        For Each dt As DataTable In ds.Tables
            For i As Integer = 0 To arrParams.Length - 1
                Dim strColumn As String = Regex.Replace(arrParams(i).Name, "^(int|lng|str|bln)(?=[A-Z])", "")
                If dt.Columns.Contains(strColumn) Then
                    Dim strArg As String = CStr(arrArgs(i))
                    For Each dr As DataRow In dt.Select().Where(Function(r) CStr(r(strColumn)) <> strArg).ToArray()
                        dt.Rows.Remove(dr)
                    Next
                End If
            Next
        Next
        ds.AcceptChanges()
        Return Reply(objContract, ds)
    End Function

    Public Shared Function EmptyValue(ByVal objType As Type) As Object
        If objType Is GetType(Void) Then Return Nothing
        If objType.IsArray Then Return Array.CreateInstance(objType.GetElementType(), 0)
        If objType Is GetType(DataSet) Then Return New DataSet()
        Return SeedLoader.EmptyValue(objType)
    End Function

#Region "RENVIVANService / SPVservice"
    Public Function PopulateAll(ByVal strGuid As String, ByVal intUserId As Integer, ByVal intEngagementID As Integer) As Byte()
        Dim objEng As Engagement = LoadEngagement(intEngagementID)
        Dim objSeeded As Engagement = htSeeded(intEngagementID)
        objEng.arrSPVOCRTemplate = objSeeded.arrSPVOCRTemplate
        objEng.arrSPVOCRSourceTemplate = objSeeded.arrSPVOCRSourceTemplate
        objEng.arrRENVIVANFormType = objSeeded.arrRENVIVANFormType
        objEng.arrRENVIVANDocumentType = objSeeded.arrRENVIVANDocumentType
        objEng.UserID = intUserId
        objEng.ServerDateTime = Date.Now
        Return objMarshal.CompressEngagement(objEng)
    End Function

    ''' <summary>
    ''' Template 0 stands for all templates; the templates come back inside an empty engagement.
    ''' </summary>
    Public Function PopulateTemplate(ByVal strGuid As String, ByVal intOCRTemplateID As Integer) As Byte()
        Dim lstTemplates As New List(Of SPVOCRTemplate) From {Nothing}
        For Each objEng As Engagement In objSeed.Engagements
            For Each objTemplate As SPVOCRTemplate In objEng.arrSPVOCRTemplate
                If Not objTemplate Is Nothing AndAlso (intOCRTemplateID = 0 OrElse objTemplate.ID = intOCRTemplateID) _
                        AndAlso Not lstTemplates.Exists(Function(t) Not t Is Nothing AndAlso t.ID = objTemplate.ID) Then
                    lstTemplates.Add(objTemplate)
                End If
            Next
        Next
        Dim objWrapper As New Engagement(0)
        objWrapper.arrSPVOCRTemplate = lstTemplates.ToArray()
        Return objMarshal.CompressEngagement(objWrapper)
    End Function

    ''' <summary>
    ''' Keeps the engagement as sent, less the references marked deleted (but for a duplicate that keeps
    ''' its original, which the client sends too), with every page and reference marked saved; the reply
    ''' is what was kept, so its references pair by position with the ones the client sent.
    ''' </summary>
    Public Function SaveEngagement(ByVal strguid As String, ByVal arrbyteEngagement() As Byte, ByVal intUserID As Integer, ByVal blnIsSubmitted As Boolean) As Byte()
        Dim objEng As Engagement = objMarshal.DecompressEngagement(arrbyteEngagement)
        LoadEngagement(objEng.ID)
        For Each objPage As RENVIVANPage In objEng.arrRENVIVANPage
            If Not objPage Is Nothing Then
                If objPage.Operation <> RENVIVANPage.OperationEnum.Deleted Then objPage.Operation = RENVIVANPage.OperationEnum.Unaffected
                Dim lstRefs As New List(Of RENVIVANReference) From {Nothing}
                For Each objRef As RENVIVANReference In objPage.arrRENVIVANReference
                    If Not objRef Is Nothing AndAlso (objRef.Operation <> RENVIVANReference.OperationEnum.Deleted OrElse objRef.DupOperation = RENVIVANReference.OperationEnum.eKeepOriginal) Then
                        objRef.Operation = RENVIVANReference.OperationEnum.Unaffected
                        objEng.MaxReferenceID = Math.Max(objEng.MaxReferenceID, objRef.ID)
                        lstRefs.Add(objRef)
                    End If
                Next
                objPage.arrRENVIVANReference = lstRefs.ToArray()
            End If
        Next
        objEng.UserID = intUserID
        objEng.ErrorDescription = ""
        Dim arrSaved() As Byte = objMarshal.CompressEngagement(objEng)
        SyncLock htEngagements
            htEngagements(objEng.ID) = arrSaved
        End SyncLock
        Return arrSaved
    End Function

    Public Function GetImage(ByVal strGuid As String, ByVal intEngagementID As Integer, ByVal intEngagementPageID As Integer, ByVal blnIsThumbnail As Boolean) As Byte()
        LoadEngagement(intEngagementID)
        Dim strFile As String = PageFile(intEngagementID, intEngagementPageID)
        If Not File.Exists(strFile) Then Throw New ApplicationException("Engagement " & intEngagementID & " has no page " & intEngagementPageID & ".")
        Dim objImage As Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(strFile)))
        If blnIsThumbnail Then
            Using objThumb As Image = objImage.GetThumbnailImage(objImage.Width \ 5, objImage.Height \ 5, Nothing, IntPtr.Zero), objStream As New MemoryStream()
                objThumb.Save(objStream, ImageFormat.Png)
                objImage = Image.FromStream(New MemoryStream(objStream.ToArray()))
            End Using
        End If
        Return objMarshal.PackImage_ByteArray(objImage)
    End Function

    Public Function GetProforma(ByVal strGuid As String, ByVal intEng As Integer) As Byte()
        Return objMarshal.CompressDataSet(SeededDataSet("Proforma", intEng))
    End Function

    Public Function GetForeignTax(ByVal strGuid As String) As DataSet
        Return SeededDataSet("ForeignTax", 0)
    End Function
#End Region

#Region "VerificationWizard"
    Public Function GetMuniBondMasterData(ByVal strGuid As String, ByVal intEngagementID As Integer) As Byte()
        Return objMarshal.CompressDataSet(SeededDataSet("MuniBondMaster", intEngagementID))
    End Function

    Public Function GetTaxExemptMuniCodes(ByVal strGuid As String, ByVal intEngagementID As Integer) As Byte()
        Return objMarshal.CompressDataSet(SeededDataSet("TaxExemptMuniCodes", intEngagementID))
    End Function
#End Region

    ''' <summary>
    ''' The engagement as last saved; an engagement the server does not hold is an error.
    ''' </summary>
    Private Function LoadEngagement(ByVal intEngagementID As Integer) As Engagement
        Dim arrSaved() As Byte
        SyncLock htEngagements
            If Not htEngagements.ContainsKey(intEngagementID) Then Throw New ApplicationException("Engagement " & intEngagementID & " does not exist.")
            arrSaved = htEngagements(intEngagementID)
        End SyncLock
        Return objMarshal.DecompressEngagement(arrSaved)
    End Function

    ''' <summary>
    ''' A copy of the seeded data set of the engagement (or of the one seeded for all, intEngagementID 0).
    ''' </summary>
    Private Function SeededDataSet(ByVal strName As String, ByVal intEngagementID As Integer) As DataSet
        Dim strKey As String = strName
        If intEngagementID <> 0 Then
            LoadEngagement(intEngagementID)
            strKey = strName & "|" & intEngagementID
        End If
        If Not objSeed.DataSets.ContainsKey(strKey) Then Return New DataSet()
        Return objSeed.DataSets(strKey).Copy()
    End Function

    Private Function PageFile(ByVal intEngagementID As Integer, ByVal intPageID As Integer) As String
        Return Path.Combine(strPageFolder, intEngagementID & "_" & intPageID & ".png")
    End Function
End Class

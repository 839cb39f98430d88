Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports EvriFen
Imports PVPLibrary

''' <summary>
''' DataCache keeps a local disk cache addressed by a TempArea string of the form folder~name. Under
''' that folder it keeps one XML file of version strings for each name, and a folder of
''' binary-serialized templates. ReadTemplateDataForTemplateID falls back to a web service when a
''' template is not on disk.
''' </summary>
Public Class DataCache


    ''' <summary>
    ''' The values 1 and 3 are among the codes GetEngDescription turns into "1040" and "1041"; that
    ''' method also accepts 5 and 6, which this enum does not define.
    ''' </summary>
    Public Enum EngType
        Type1040 = 1
        Type1041 = 3
    End Enum
    ''' <summary>
    ''' These values match codes 1 to 6 in GetSoftwareDescription, which also has a description for
    ''' 0 that has no member here.
    ''' </summary>
    Public Enum SoftwareType
        GoSystem = 1
        Lacerte = 2
        ProSystemFx = 3
        UltraTax = 4
        ProSeries = 5
        GlobalFx = 6
    End Enum

    ''' <summary>
    ''' Returns everything after the first "~" in TempArea. For "C:\Cache\~Live", InStr gives 10, so
    ''' Mid starts at 11 and returns "Live". With no "~", InStr gives 0 and the whole string is
    ''' returned.
    ''' </summary>
    Public Function GetDataToBeStoredAs(ByVal TempArea As String) As String
        Dim lngPosition As Object
        lngPosition = InStr(1, TempArea, "~") + 1
        Return Mid(TempArea, lngPosition)
    End Function
    ''' <summary>
    ''' Returns everything before the first "~". For "C:\Cache\~Live" the length is 10 - 1 = 9,
    ''' giving "C:\Cache\". With no "~" the length becomes -1, and Mid throws an ArgumentException.
    ''' The result is joined straight onto file names, so callers need a trailing separator before
    ''' the "~".
    ''' </summary>
    Public Function GetFolderPath(ByVal TempArea As String) As String
        Dim lngPosition As Object
        lngPosition = InStr(1, TempArea, "~") - 1
        Return Mid(TempArea, 1, lngPosition)
    End Function


    ''' <summary>
    ''' Returns the stored "sequence~EngManVer~EngLibVer" string for the node named ReturnType under
    ''' Configuration/Config1. A freshly created file, or data with no cache on disk, yields the
    ''' all-zero default; a load or lookup failure yields "-1".
    ''' </summary>
    Public Function GetVersionFromXML(ByVal TempArea As String, ByVal ReturnType As String) As String
        Dim strFolderPath As Object
        Dim strDataStatus As Object


        strFolderPath = GetFolderPath(TempArea)
        strDataStatus = GetDataToBeStoredAs(TempArea)

        Dim strXMLExists As String
        Dim XMLNode As System.Xml.XmlNode
        Dim XMLFile As System.Xml.XmlDocument
        Dim strSearch As String
        Dim ver As String, strXMLFileName As String
        Dim oTest, oTest2 As Object

        ' The folder is created first so that CreateXMLVersionFile can write the version file into
        ' it on first use.
        If Not Directory.Exists(strFolderPath) Then
            Call Directory.CreateDirectory(strFolderPath)
        End If

        strXMLFileName = GetXMLFileName(strFolderPath, strDataStatus)
        ' On first use the file is created with every node at its default, and the same default is
        ' returned without reading it back. The result of CreateXMLVersionFile is not checked.
        If Not File.Exists(strXMLFileName) Then
            CreateXMLVersionFile(TempArea)
            strXMLExists = "0~0.0.0.0~0.0.0.0"
        Else
            Dim blnDataFileExist As Boolean
            ' CheckDataFileExist returns True only when ReturnType is exactly "TD" and the
            ' template folder exists. Every other ReturnType takes the default branch here, even
            ' if the XML holds a stored value.
            blnDataFileExist = CheckDataFileExist(TempArea, ReturnType)


            If Not blnDataFileExist Then
                strXMLExists = "0~0.0.0.0~0.0.0.0"
            Else

                strSearch = ReturnType
                XMLFile = New System.Xml.XmlDocument()
                Try
                    oTest = "//Configuration/Config1/" & strSearch
                    XMLFile.Load(strXMLFileName)
                    ' If no node matches, XMLNode is Nothing, and reading InnerText throws into
                    ' the Catch below, so the caller gets "-1".
                    XMLNode = XMLFile.SelectSingleNode(oTest)
                    oTest2 = XMLNode.InnerText


                    strXMLExists = oTest2
                Catch ex As Exception
                    strXMLExists = "-1"
                End Try
            End If
        End If

        Return strXMLExists
    End Function

    ''' <summary>
    ''' Writes a new version file for TempArea, overwriting any existing one, so every stored
    ''' version is reset to the default. It returns False on any exception.
    ''' </summary>
    Public Function CreateXMLVersionFile(ByVal TempArea As String) As Boolean
        Try
            Dim strFolderPath As Object
            Dim strDataStatus As Object

            strFolderPath = GetFolderPath(TempArea)
            strDataStatus = GetDataToBeStoredAs(TempArea)

            Dim strXMLFileName = GetXMLFileName(strFolderPath, strDataStatus)
            ' The file name comes from GetXMLFileName, so its folder must already exist;
            ' GetVersionFromXML creates the folder before calling this.
            Dim xmlWriter As New System.Xml.XmlTextWriter(strXMLFileName, System.Text.Encoding.UTF8)
            xmlWriter.WriteStartDocument()
            xmlWriter.WriteStartElement("Configuration")
            xmlWriter.WriteStartElement("Config1")

            'initialize all versions, 1040 group
            xmlWriter.WriteStartElement("TD")
            ' Each default has the same shape that UpdateXMLVersion writes: a sequence number of 0
            ' followed by two dotted zero versions, separated by "~".
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("TD_1040_0")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("TD_1040_1")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("TD_1040_2")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("TD_1040_3")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("TD_1040_4")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("TD_1040_5")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("TD_1040_6")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            'initialize all versions, 1041 group
            xmlWriter.WriteStartElement("TD_1041_0")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("TD_1041_1")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("TD_1041_2")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("TD_1041_3")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("TD_1041_4")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("TD_1041_5")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("TD_1041_6")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            'drop down
            xmlWriter.WriteStartElement("DD_1040_1")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("DD_1040_2")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("DD_1040_3")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("DD_1040_4")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("DD_1040_5")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("DD_1040_6")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("DD_1041_1")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("DD_1041_2")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("DD_1041_3")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("DD_1041_4")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("DD_1041_5")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("DD_1041_6")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            'default final document type
            xmlWriter.WriteStartElement("FDT_1040_1")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("FDT_1040_2")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("FDT_1040_3")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("FDT_1040_4")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("FDT_1040_5")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("FDT_1040_6")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("LSDMT_1040")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("FDT_1041_1")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("FDT_1041_2")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("FDT_1041_3")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("FDT_1041_4")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("FDT_1041_5")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("FDT_1041_6")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()

            xmlWriter.WriteStartElement("LSDMT_1041")
            xmlWriter.WriteString("0~0.0.0.0~0.0.0.0")
            xmlWriter.WriteEndElement()


            ' Only one element is closed explicitly here; the outer Configuration element is still
            ' open when Close is called.
            xmlWriter.WriteEndElement()
            xmlWriter.Close()

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Function UpdateXMLVersion(ByVal TempArea As String, ByVal ReturnType As String, ByVal VersionNumber As Integer, ByVal EngManVer As String, ByVal EngLibVer As String) As Boolean
        Try
            Dim strFolderPath As Object
            Dim strDataStatus As Object
            Dim strSequenceNumberSpot As Object
            Dim strEngineVersionNumberSpot As Object
            Dim strNodeSpot As Object
            Dim xmlFile As New System.Xml.XmlDocument()
            Dim xmlNode As System.Xml.XmlNode
            Dim strXMLFileName As String


            strFolderPath = GetFolderPath(TempArea)
            strDataStatus = GetDataToBeStoredAs(TempArea)
            strXMLFileName = GetXMLFileName(strFolderPath, strDataStatus)
            strEngineVersionNumberSpot = "//Configuration/Config1/EngManVer"
            strSequenceNumberSpot = "//Configuration/Config1/EngLibVer"
            Select Case ReturnType
                Case "LSDMT"
                    strNodeSpot = "//Configuration/Config1/" & ReturnType
                Case Else
                    strNodeSpot = "//Configuration/Config1/" & ReturnType
            End Select

            ' The whole document is loaded, changed in memory and then saved back, so the other
            ' nodes keep their values.
            xmlFile.Load(strXMLFileName)
            xmlNode = xmlFile.SelectSingleNode(strNodeSpot)
            ' When ReturnType names no node, xmlNode is Nothing and this line throws, which the
            ' Catch turns into False.
            xmlNode.InnerText = VersionNumber & "~" & EngManVer & "~" & EngLibVer


            xmlFile.Save(strXMLFileName)
            xmlNode = Nothing
            xmlFile = Nothing


            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Maps software codes 0 to 6 to names. Any other code leaves the function's return variable
    ''' unset, so the caller receives Nothing.
    ''' </summary>
    Public Function GetSoftwareDescription(ByVal SoftwareType As Integer) As String
        If SoftwareType = 0 Then
            GetSoftwareDescription = "SourceDoc"
        ElseIf SoftwareType = 1 Then
            GetSoftwareDescription = "GoSystem"
        ElseIf SoftwareType = 2 Then
            GetSoftwareDescription = "Lacerte"
        ElseIf SoftwareType = 3 Then
            GetSoftwareDescription = "ProSystemFx"
        ElseIf SoftwareType = 4 Then
            GetSoftwareDescription = "UltraTax"
        ElseIf SoftwareType = 5 Then
            GetSoftwareDescription = "ProSeries"
        ElseIf SoftwareType = 6 Then
            GetSoftwareDescription = "GlobalFx"
        End If
    End Function
    ''' <summary>
    ''' Codes 1 and 5 map to "1040", and codes 3 and 6 map to "1041". Any other code returns
    ''' Nothing.
    ''' </summary>
    Public Function GetEngDescription(ByVal EngagementType As Integer) As String
        If EngagementType = 1 Or EngagementType = 5 Then
            GetEngDescription = "1040"
        ElseIf EngagementType = 3 Or EngagementType = 6 Then
            GetEngDescription = "1041"

        End If
    End Function
    ''' <summary>
    ''' Builds folder + "LBDataVer_R5_" + name + ".XML" by plain concatenation. For example,
    ''' "C:\Cache\" and "Live" give "C:\Cache\LBDataVer_R5_Live.XML".
    ''' </summary>
    Public Function GetXMLFileName(ByVal FolderPath As String, ByVal DataToBeStoredAs As String) As String
        Dim strFileName As String
        strFileName = FolderPath & "LBDataVer_R5_" & DataToBeStoredAs & ".XML"
        GetXMLFileName = strFileName
    End Function
    Public Function WriteDropDownToLocalDisk(ByVal TempArea As String, ByVal EngagementType As EngType, ByVal SoftwareType As SoftwareType, ByVal EngTaxYear As Integer, ByVal ObjectToBeSerialized As DataSet) As Boolean

    End Function
    Public Function ReadDropDownDataFromLocalDisk(ByVal TempArea As String, ByVal EngagementType As EngType, ByVal SoftwareType As SoftwareType, ByVal EngTaxYear As Integer) As DataSet

    End Function
    ''' <summary>
    ''' Reports whether cached data exists for ReturnType by mapping it to a data kind. Only the
    ''' "Template" kind is checked on disk; for every other kind the function returns the Boolean
    ''' default False.
    ''' </summary>
    Private Function CheckDataFileExist(ByVal TempArea As String, ByVal ReturnType As String) As Boolean
        Dim strFolderPath As Object
        Dim strDataStatus As Object


        strFolderPath = GetFolderPath(TempArea)
        strDataStatus = GetDataToBeStoredAs(TempArea)

        Dim DataType As String
        ' Only the exact strings "DD", "TD" and "LSDMT" are matched. Anything else, including node
        ' names such as "TD_1040_0", falls to "FDT".
        Select Case ReturnType
            Case "DD"
                DataType = "DropDown"
            Case "TD"
                DataType = "Template"
            Case "LSDMT"
                DataType = "LSDMT"
            Case Else
                DataType = "FDT"
        End Select


        Dim strTEMPData As String
        If DataType = "Template" Then

            ' The directory checked is the one WriteTemplateToLocalDisk creates. Only the
            ' directory's presence counts; an empty directory still gives True.
            strTEMPData = strFolderPath & "LBData_" & DataType & "_" & strDataStatus
            If Directory.Exists(strTEMPData) Then
                CheckDataFileExist = True
            Else
                CheckDataFileExist = False
            End If


        Else
        End If

    End Function

    ''' <summary>
    ''' Saves each template as its own .bin file in folder + "LBData_Template_" + name, with the
    ''' file named after the template's ID. It returns False when an exception reaches it.
    ''' </summary>
    Public Function WriteTemplateToLocalDisk(ByVal TempArea As String, ByVal ObjectToBeSerialized As SPVOCRTemplate()) As Boolean
        Try

            Dim strFolderPath As String
            Dim strDataStatus As String
            Dim strTempFilePath As String

            strFolderPath = GetFolderPath(TempArea)
            strDataStatus = GetDataToBeStoredAs(TempArea)

            ' This path must match the one built in ReadTemplateDataFromLocalDisk,
            ' ReadTemplateDataForTemplateID and CheckDataFileExist, or cached templates will not
            ' be found.
            strTempFilePath = strFolderPath & "LBData_Template_" & strDataStatus

            If Not Directory.Exists(strTempFilePath) Then
                Call Directory.CreateDirectory(strTempFilePath)
            End If

            ' A Nothing array still returns True, leaving an empty or existing folder behind.
            If Not ObjectToBeSerialized Is Nothing Then

                ' Starts at index 1, so element 0 is never written. This matches the slot-0 layout
                ' that ReadTemplateDataFromLocalDisk rebuilds and that the server result in
                ' ReadTemplateDataForTemplateID uses.
                For i As Integer = 1 To ObjectToBeSerialized.Length - 1
                    Dim PVTemplate As SPVOCRTemplate
                    PVTemplate = ObjectToBeSerialized(i)
                    ' FileMode.Create in DataSerialize overwrites any file with the same ID. A
                    ' Nothing element throws on .ID and ends the loop with False. A False returned
                    ' by DataSerialize is not checked.
                    Call DataSerialize(PVTemplate, "Template", strTempFilePath & "\LBData_Template_" & PVTemplate.ID & ".bin")
                Next
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Rebuilds the template array from every matching .bin file in the template folder. A missing
    ''' folder, or a file that fails to cast, makes the whole call return Nothing.
    ''' </summary>
    Public Function ReadTemplateDataFromLocalDisk(ByVal TempArea As String) As SPVOCRTemplate()
        Try
            Dim strFolderPath As String
            Dim strDataStatus As String
            Dim strTempFilePath As String

            strFolderPath = GetFolderPath(TempArea)
            strDataStatus = GetDataToBeStoredAs(TempArea)

            strTempFilePath = strFolderPath & "LBData_Template_" & strDataStatus

            ' WriteTemplateToLocalDisk writes one file a template, from index 1; slot 0 stays empty.
            Dim arrFiles() As String = Directory.GetFiles(strTempFilePath, "LBData_Template_*.bin")
            ' A VB array bound is an upper index, so N files give N + 1 slots. For example, 3
            ' files give indexes 0 to 3, with slot 0 left Nothing.
            Dim arrTemplates(arrFiles.Length) As SPVOCRTemplate
            ' Files are placed in the order Directory.GetFiles returns them, which is not
            ' guaranteed to follow template IDs.
            For i As Integer = 1 To arrFiles.Length
                arrTemplates(i) = CType(DataDeSerialize(arrFiles(i - 1)), SPVOCRTemplate)
            Next
            Return arrTemplates
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Looks for one template in the local cache by ID and, if it is not there, asks the web
    ''' service for it and caches what comes back.
    ''' </summary>
    Public Function ReadTemplateDataForTemplateID(ByVal TempArea As String, ByVal TemplateID As Integer) As SPVOCRTemplate
        Try

            Dim strFolderPath As String
            Dim strDataStatus As String
            Dim strTemplatePath As String
            Dim strTempFilePath As String

            strFolderPath = GetFolderPath(TempArea)
            strDataStatus = GetDataToBeStoredAs(TempArea)

            strTemplatePath = strFolderPath & "LBData_Template_" & strDataStatus & "\"
            strTempFilePath = strTemplatePath & "LBData_Template_" & TemplateID & ".bin"
            ' The existence check comes first because DataDeSerialize opens its stream outside its
            ' Try, so a missing file would throw.
            If File.Exists(strTempFilePath) Then

                Dim PVTemplate As SPVOCRTemplate
                PVTemplate = CType(DataDeSerialize(strTempFilePath), SPVOCRTemplate)
                ' A file that deserializes to Nothing is treated as absent, and the code falls
                ' through to the server request.
                If Not PVTemplate Is Nothing Then
                    Return PVTemplate
                End If
            End If

            'if template does not exist on local disk read it from server
            Dim oSP As New SPVerification
            oSP.SetUrl = gstrWebServicePath
            Dim templates() As SPVOCRTemplate
            templates = oSP.PopulateTemplate(strGUID, TemplateID)
            ' Because slot 0 of a template array is unused, a length above 1 means at least one
            ' template came back. A Nothing result throws and returns Nothing.
            If templates.Length > 1 Then
                ' The whole returned array is written to disk so that later calls find the
                ' template locally; its element 1 is returned.
                Call WriteTemplateToLocalDisk(TempArea, templates)
                Return templates(1)
            End If

        Catch ex As Exception
            Return Nothing
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Serializes a DataSet to a byte array through BinaryFormatter in memory; it returns Nothing
    ''' on failure. ConvertBytesToDS reverses it.
    ''' </summary>
    Public Function ConvertDSToBytes(ByVal thisDataSet As DataSet) As Byte()
        Try

            Dim thisMemoryStream As New MemoryStream
            Dim thisBinaryFormatter As New BinaryFormatter
            thisBinaryFormatter.Serialize(thisMemoryStream, thisDataSet)

            Dim returnValue(CType(thisMemoryStream.Length, Integer)) As Byte
            ' ToArray returns a new array of exactly the stream's length, replacing the one sized
            ' on the line above.
            returnValue = thisMemoryStream.ToArray
            thisMemoryStream.Flush()
            Return returnValue
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds a DataSet from bytes made by ConvertDSToBytes. A Nothing array, bad data or a
    ''' result that is not a DataSet all lead to Nothing.
    ''' </summary>
    Public Function ConvertBytesToDS(ByVal bytearray As Byte()) As DataSet
        Try


            Dim thisMemoryStream As New MemoryStream
            Dim thisBinaryFormatter As New BinaryFormatter
            thisMemoryStream.Write(bytearray, 0, bytearray.Length)
            ' Write leaves the position at the end of the stream; rewinding to 0 lets Deserialize
            ' read from the first byte rather than hit the end.
            thisMemoryStream.Seek(0, SeekOrigin.Begin)
            Dim returnValue As DataSet = thisBinaryFormatter.Deserialize(thisMemoryStream)
            thisMemoryStream.Flush()
            Return returnValue
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Writes thisObject to FileName with BinaryFormatter, creating or overwriting the file.
    ''' ObjectType does not affect what is written.
    ''' </summary>
    Public Function DataSerialize(ByVal thisObject As Object, ByVal ObjectType As String, ByVal FileName As String) As Boolean

        ' The stream is opened before the Try, so a bad path or a locked file throws to the caller
        ' instead of returning False.
        Dim ofileStream As New FileStream(FileName, FileMode.Create)
        Dim binFormatter As New BinaryFormatter
        ' Simple assembly style leaves out the exact assembly version, so these files can still be
        ' read by a build with a different assembly version.
        binFormatter.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        Try
            'using binary, serialize to a file
            binFormatter.Serialize(ofileStream, thisObject)
            Return True
        Catch ex As Exception
            Return False
        Finally
            ' Closing runs whether or not serialization failed, and any error while closing is
            ' swallowed so it cannot replace the return value.
            Try
                ofileStream.Close()
                ofileStream.Dispose()
                binFormatter = Nothing
            Catch e As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Reads one BinaryFormatter object from FileName. A deserialization error returns Nothing,
    ''' while a failure to open the file throws to the caller.
    ''' </summary>
    Public Function DataDeSerialize(ByVal FileName As String) As Object

        Dim ifileStream As New FileStream(FileName, FileMode.Open, FileAccess.Read)
        Dim binFormatter As New BinaryFormatter
        Try
            'using binary, deserialize an object from a file
            DataDeSerialize = binFormatter.Deserialize(ifileStream)
        Catch ex As Exception
            ' Returning here still runs the Finally block, but it skips the garbage collection
            ' below.
            Return Nothing
        Finally
            Try
                ifileStream.Close()
                ifileStream.Dispose()
                binFormatter = Nothing
            Catch e As Exception
            End Try
        End Try
        ' Forces a full collection and waits for finalizers after every successful read. Any error
        ' from doing so is ignored.
        Try
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Catch ex As Exception
        End Try
    End Function

#Region "This function is no longer in use-old code"


    Public Function GetVersionFromXML_Old(ByVal TempArea As String, ByVal ReturnType As String, ByVal EngagementType As EngType, ByVal SoftwareType As Integer, ByVal TaxYear As Integer) As String


    End Function

    Public Function GetXMLFileName_Old(ByVal FolderPath As String, ByVal DataToBeStoredAs As String, ByVal TaxYear As Int16) As String

    End Function

    Public Function CreateXMLVersionFile_Old(ByVal TempArea As String, ByVal TaxYear As Int16) As Boolean

    End Function
    Public Function UpdateXMLVersion_Old(ByVal TempArea As String, ByVal ReturnType As String, ByVal EngagementType As EngType, ByVal SoftwareType As Integer, ByVal VersionNumber As Integer, ByVal EngManVer As String, ByVal EngLibVer As String, ByVal TaxYear As Int16) As Boolean
    End Function

    Private Function CheckDataFileExist_Old(ByVal TempArea As String, ByVal ReturnType As String, ByVal EngagementType As EngType, ByVal SoftwareType As SoftwareType, ByVal EngTaxYear As Integer) As Boolean

    End Function

    Public Function WriteTemplateToLocalDisk_Old(ByVal TempArea As String, ByVal EngagementType As Integer, ByVal SoftwareType As SoftwareType, ByVal EngTaxYear As Integer, ByVal ObjectToBeSerialized As SPVOCRTemplate()) As Boolean

    End Function

    Public Function ReadTemplateDataFromLocalDisk_Old(ByVal TempArea As String, ByVal EngagementType As Integer, ByVal SoftwareType As SoftwareType, ByVal EngTaxYear As Integer) As SPVOCRTemplate()
    End Function

    Public Function ReadTemplateDataForTemplateID_Old(ByVal TempArea As String, ByVal EngagementType As Integer, ByVal SoftwareType As SoftwareType, ByVal EngTaxYear As Integer, ByVal TemplateID As Integer, ByVal DocumentTypeID As Integer) As SPVOCRTemplate


    End Function
#End Region


End Class

'takes object serialization process and put in a subroutine

<System.Serializable()> Public Class ObjectSerialize
    Implements System.Runtime.Serialization.ISerializable
    ''' <summary>
    ''' Holds the single value this wrapper carries. It must itself be serializable, or
    ''' BinaryFormatter throws when the wrapper is written.
    ''' </summary>
    Public SerializedData As Object

    ''' <summary>
    ''' Custom serialization stores only SerializedData, under the key "SerializedData".
    ''' </summary>
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        'Your object serialized data is stored in the SerializedData field of class ObjectSerialize

        info.AddValue("SerializedData", SerializedData)

    End Sub
    ''' <summary>
    ''' The deserialization constructor reads back the same key that GetObjectData writes, so the
    ''' two names must stay identical.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
            ByVal context As System.Runtime.Serialization.StreamingContext)

        'Your object serialized data is stored in the SerializedData field of class ObjectSerialize
        SerializedData = info.GetValue("SerializedData", GetType(Object))


    End Sub

    ''' <summary>
    ''' A parameterless constructor is needed for normal creation, because declaring the
    ''' serialization constructor removes the implicit one.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Writes this wrapper to FileName, replacing any existing file. Errors are not caught; the
    ''' Finally block only makes sure the stream is closed.
    ''' </summary>
    Public Sub Serialize(ByVal FileName As String)
        Dim fileStream As System.IO.Stream
        Try
            ' If File.Open throws, fileStream stays Nothing, which is why the Finally block checks
            ' it before closing.
            fileStream = System.IO.File.Open(FileName, System.IO.FileMode.Create, _
                    System.IO.FileAccess.ReadWrite)
            Dim binFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            binFormatter.Serialize(fileStream, Me)
        Finally
            If fileStream IsNot Nothing Then fileStream.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Reads a wrapper written by Serialize. Open or read errors propagate, and the stream is
    ''' closed either way.
    ''' </summary>
    Public Shared Function Deserialize(ByVal Filename As String) As ObjectSerialize
        Dim fs As System.IO.Stream
        Try
            fs = System.IO.File.Open(Filename, _
                System.IO.FileMode.Open, _
                System.IO.FileAccess.Read)
            Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            ' A file holding any other type fails this cast with an InvalidCastException.
            Return CType(bf.Deserialize(fs), ObjectSerialize)
        Finally
            If fs IsNot Nothing Then fs.Close()
        End Try

    End Function
End Class

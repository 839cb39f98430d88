' Collects cell, formula and comment data for sheets into an in-memory DataSet, and logs a user in
' through a remote WCF user service. TemplateDesignerData's constructor builds three tables in a
' fixed order. The Add methods then fill those tables by table index and column ordinal, so the
' column-creation code and the Add methods must stay in step. Its Shared fields hold process-wide
' state, including the service base url that setUrl picks and that Userhelper reads whenever it
' builds an endpoint. Userhelper.LoginAuthentication encrypts the password, opens a client over an
' HTTPS transport binding, and unpacks the returned bytes into an Authentication object.
Imports System.Data.SqlClient
Imports AlriDorNew

''' <summary>
''' Serializable covers only instance fields such as the DataSet and its tables. The Shared fields
''' below belong to the type, so a serialized instance does not carry them.
''' </summary>
<Serializable()>
Public Class TemplateDesignerData
    Public dsTemplateDesignerData As DataSet
    Public dtTemplateDesignerData As DataTable
    ''' <summary>
    ''' Base address for every service endpoint. It stays Nothing until setUrl is given one of its
    ''' known letters, so setUrl must run before Userhelper creates a client.
    ''' </summary>
    Public shared strWSUrl As String = Nothing
    Public Shared intAccountid As String
    Public shared strEmailDomain As String
    ''' <summary>
    ''' This list is Shared, so every TemplateDesignerData instance appends to the same collection,
    ''' and nothing in this class clears it.
    ''' </summary>
    Public Shared arrrepeatablegroup As List(Of RepeatableGroup) = New List(Of RepeatableGroup)
    Public Shared dctFaxcodeid As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)
    Public Shared UserName As String
    Public Shared Password As String
    Public Shared strLBFileId As String
    Public Shared blAddReptableGroup As Boolean = False
    Public dtFormulaData As DataTable
    Public dtCommentData As DataTable
    Public Shared intSubmissionQueueID As Integer
    Public Shared intUserID As Integer
    Public Shared intUpdatedSubmissionQueueID As Integer

    Public Shared Sub setUrl(strUrlYpe As String)
        If (Not strUrlYpe Is Nothing) Then

            Select Case strUrlYpe.ToUpper()
                Case "D"
                    strWSUrl = "https://qa.host.example/Services"
                Case "S"
                    strWSUrl = "https://stage.host.example/Services"
                Case "L"
                    strWSUrl = "https://secure.host.example/WebServices"
                Case "O"
                    strwsUrl = "http://localhost/mortgagews/Addins.asmx"
                Case "Q"
                    strwsUrl = "http://qaws.host.example/qaws/Addins.asmx"
            End Select
        End If
    End Sub

    ''' <summary>
    ''' This is an instance method, but it writes to the Shared list, so the added group is seen
    ''' through every instance.
    ''' </summary>
    Public Sub AddRepatableGrop(objrepeatableGroup As RepeatableGroup)
        arrrepeatablegroup.Add(objrepeatableGroup)
    End Sub

    ''' <summary>
    ''' The three Create calls add their tables to the DataSet in this order, which puts cell data
    ''' at index 0, formula data at 1 and comments at 2. AddTemplateDesignerData, AddFormulaData and
    ''' AddCommentData reach the tables by those indexes, so reordering these calls would send rows
    ''' to the wrong table.
    ''' </summary>
    Public Sub New()
        dsTemplateDesignerData = New DataSet("FaxData")
        dtTemplateDesignerData = New DataTable("TemplateDesignerData")
        dtFormulaData = New DataTable("FormulaData")
        dtCommentData = New DataTable("CommentData")
        CreateTemplateDesignerDataTable()
        CreateFormulaDataTable()
        CreateCommentTable()
    End Sub

    ''' <summary>
    ''' Turns a list of objects into a one-table DataSet named "results", with one column per public
    ''' property and one row per element. Column names and types come from the first element only.
    ''' Each element's own properties are then read by name, so every element needs the same
    ''' property set as the first. An empty list fails at list(0) with an
    ''' ArgumentOutOfRangeException. Example: two items with properties Id and Name give columns Id
    ''' and Name and two rows.
    ''' </summary>
    Public Function GetDataSetNative(Of T)(list As List(Of T)) As DataSet
        Dim properties As Reflection.PropertyInfo() = Nothing
        Dim row As DataRow = Nothing
        Dim dataSet As New DataSet()
        Dim table As New DataTable("results")

        properties = (CType(list(0), Object)).[GetType]().GetProperties()
        properties = (CType(list(0), Object)).[GetType]().GetProperties()
        For Each propInfo As Reflection.PropertyInfo In properties
            ' Each column's type is its getter's return type, so an Int32 property yields an Int32
            ' column.
            table.Columns.Add(propInfo.Name, propInfo.GetGetMethod().ReturnType)
        Next

        For Each element As T In list
            ' Properties are read from each element's runtime type, so a derived element with an
            ' extra property would name a column the table lacks, and the assignment below would
            ' throw.
            properties = (CType(element, Object)).[GetType]().GetProperties()
            row = table.NewRow()

            For Each propInfo As Reflection.PropertyInfo In properties
                row(propInfo.Name) = propInfo.GetValue(element, Nothing)
            Next

            table.Rows.Add(row)

        Next

        dataSet.Tables.Add(table)

        Return dataSet

    End Function
    ''' <summary>
    ''' The Add order at the end sets ordinals 0 to 8, which AddTemplateDesignerData writes by
    ''' position: address, row, column, fax code, fax data, repeatable group, sheet name, comments,
    ''' color.
    ''' </summary>
    Public Sub CreateTemplateDesignerDataTable()

        Dim column As New DataColumn("CellAddess")
        column.DataType = System.Type.[GetType]("System.String")

        Dim column1 As New DataColumn("CellRow")
        column1.DataType = System.Type.[GetType]("System.Int32")
        Dim column2 As New DataColumn("CellColumn")
        column2.DataType = System.Type.[GetType]("System.Int32")


        'Create Faxdata column
        Dim column3 As New DataColumn("FaxCode")
        column3.DataType = System.Type.[GetType]("System.String")

        Dim column4 As New DataColumn("FaxData")
        column4.DataType = System.Type.[GetType]("System.String")

        Dim column5 As New DataColumn("RepeatableGrid")
        column5.DataType = System.Type.[GetType]("System.Int32")

        Dim column6 As New DataColumn("sheetName")
        column6.DataType = System.Type.[GetType]("System.String")

        Dim column7 As New DataColumn("Comments")
        column7.DataType = System.Type.[GetType]("System.String")


        Dim column8 As New DataColumn("CellColor")
        column8.DataType = System.Type.[GetType]("System.String")


        dtTemplateDesignerData.Columns.Add(column)
        dtTemplateDesignerData.Columns.Add(column1)
        dtTemplateDesignerData.Columns.Add(column2)
        dtTemplateDesignerData.Columns.Add(column3)
        dtTemplateDesignerData.Columns.Add(column4)
        dtTemplateDesignerData.Columns.Add(column5)
        dtTemplateDesignerData.Columns.Add(column6)
        dtTemplateDesignerData.Columns.Add(column7)
        dtTemplateDesignerData.Columns.Add(column8)
        dsTemplateDesignerData.Tables.Add(dtTemplateDesignerData)
    End Sub

    ''' <summary>
    ''' Seventeen columns at ordinals 0 to 16. The first six describe the formula's own cell. The
    ''' next six hold a second cell's address, row, column, data, sheet and group. The last five
    ''' hold the formula group and the comments and colors of both cells.
    ''' </summary>
    Public Sub CreateFormulaDataTable()

        Dim FormulaColumn As New DataColumn("Formula")
        FormulaColumn.DataType = System.Type.[GetType]("System.String")

        Dim column As New DataColumn("FormulaAddress")
        column.DataType = System.Type.[GetType]("System.String")

        Dim column1 As New DataColumn("FormulaCellRow")
        column1.DataType = System.Type.[GetType]("System.Int32")
        Dim column2 As New DataColumn("FormulaCellColumn")
        column2.DataType = System.Type.[GetType]("System.Int32")


        Dim column6 As New DataColumn("FormulaSheetName")
        column6.DataType = System.Type.[GetType]("System.String")

        Dim column8 As New DataColumn("FormulaType")
        column8.DataType = System.Type.[GetType]("System.Int32")

        Dim column9 As New DataColumn("CellAddress")
        column9.DataType = System.Type.[GetType]("System.String")

        Dim column10 As New DataColumn("CellRow")
        column10.DataType = System.Type.[GetType]("System.Int32")
        Dim column11 As New DataColumn("CellColumn")
        column11.DataType = System.Type.[GetType]("System.Int32")


        Dim column12 As New DataColumn("CellData")
        column12.DataType = System.Type.[GetType]("System.String")

        Dim column13 As New DataColumn("CellSheetName")
        column13.DataType = System.Type.[GetType]("System.String")

        Dim column14 As New DataColumn("RepeatableGrid")
        column14.DataType = System.Type.[GetType]("System.Int32")


        Dim column16 As New DataColumn("FormulaRepeatableGrid")
        column16.DataType = System.Type.[GetType]("System.Int32")

        Dim column17 As New DataColumn("FormulaComments")
        column17.DataType = System.Type.[GetType]("System.String")

        Dim column18 As New DataColumn("CellComments")
        column18.DataType = System.Type.[GetType]("System.String")


        Dim column19 As New DataColumn("FormulaColor")
        column19.DataType = System.Type.[GetType]("System.String")


        Dim column20 As New DataColumn("CellColor")
        column20.DataType = System.Type.[GetType]("System.String")

        ' The Add order here, not the variable numbering, sets the ordinals: column6 lands at 4,
        ' column8 at 5 and column16 at 12, and AddFormulaData relies on this.
        dtFormulaData.Columns.Add(FormulaColumn)
        dtFormulaData.Columns.Add(column)
        dtFormulaData.Columns.Add(column1)
        dtFormulaData.Columns.Add(column2)
        dtFormulaData.Columns.Add(column6)
        dtFormulaData.Columns.Add(column8)
        dtFormulaData.Columns.Add(column9)
        dtFormulaData.Columns.Add(column10)
        dtFormulaData.Columns.Add(column11)
        dtFormulaData.Columns.Add(column12)
        dtFormulaData.Columns.Add(column13)
        dtFormulaData.Columns.Add(column14)
        dtFormulaData.Columns.Add(column16)
        dtFormulaData.Columns.Add(column17)
        dtFormulaData.Columns.Add(column18)
        dtFormulaData.Columns.Add(column19)
        dtFormulaData.Columns.Add(column20)
        dsTemplateDesignerData.Tables.Add(dtFormulaData)
    End Sub

    ''' <summary>
    ''' Six columns at ordinals 0 to 5, in the order AddCommentData writes them. This table is added
    ''' last, so it sits at index 2 of the DataSet.
    ''' </summary>
    Public Sub CreateCommentTable()

        Dim column As New DataColumn("CellAddress")
        column.DataType = System.Type.[GetType]("System.String")

        Dim column1 As New DataColumn("CellRow")
        column1.DataType = System.Type.[GetType]("System.Int32")
        Dim column2 As New DataColumn("CellColumn")
        column2.DataType = System.Type.[GetType]("System.Int32")


        Dim column3 As New DataColumn("SheetName")
        column3.DataType = System.Type.[GetType]("System.String")

        Dim column4 As New DataColumn("Comment")
        column4.DataType = System.Type.[GetType]("System.String")

        Dim column5 As New DataColumn("RepeatableGroupId")
        column5.DataType = System.Type.[GetType]("System.Int32")


        dtCommentData.Columns.Add(column)
        dtCommentData.Columns.Add(column1)
        dtCommentData.Columns.Add(column2)
        dtCommentData.Columns.Add(column3)
        dtCommentData.Columns.Add(column4)
        dtCommentData.Columns.Add(column5)

        dsTemplateDesignerData.Tables.Add(dtCommentData)
    End Sub

    ''' <summary>
    ''' Writes one row to table 0 by column ordinal, so argument positions must follow the column
    ''' order set in CreateTemplateDesignerDataTable. Any exception is shown in a message box and
    ''' swallowed: the row is not added and the caller gets no signal.
    ''' </summary>
    Public Sub AddTemplateDesignerData(strCellAdress As String, intCellRow As Integer, intCellColumn As Integer, strFaxCode As String, strFaxData As String, intReptableGroupid As Integer, strSheetName As String, strComment As String, strCellColor As String)
        Try
            Dim row As DataRow = dsTemplateDesignerData.Tables(0).NewRow()
            row(0) = strCellAdress
            row(1) = intCellRow
            row(2) = intCellColumn
            row(3) = strFaxCode
            row(4) = strFaxData
            row(5) = intReptableGroupid
            row(6) = strSheetName
            row(7) = strComment
            row(8) = strCellColor
            dsTemplateDesignerData.Tables(0).Rows.Add(row)
        Catch ex As Exception
            MsgBox(ex.Message.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Writes by position into table 1. The statements for ordinals 10 and 11 appear out of
    ''' sequence, but each one goes by index. So strSheetName lands in CellSheetName,
    ''' intReptableGroupid in RepeatableGrid, strFaxData in CellData at 9, and intFormulaRepetableid
    ''' in FormulaRepeatableGrid at 12. As in the other Add methods, an exception is shown in a
    ''' message box and the row is dropped.
    ''' </summary>
    Public Sub AddFormulaData(strFormula As String, strFormulaAddress As String, intFormulaCellRow As Integer, intFormulaCellColumn As Integer, strFormulaSheetName As String, intFormulaType As Integer, strCellAddress As String, intCellRow As Integer, intCellColumn As Integer, strFaxData As String, intReptableGroupid As Integer, strSheetName As String, intFormulaRepetableid As Integer, strFormulaComment As String, strCellComment As String, strFormulacolor As String, strCellColor As String)
        Try
            Dim row As DataRow = dsTemplateDesignerData.Tables(1).NewRow()
            row(0) = strFormula
            row(1) = strFormulaAddress
            row(2) = intFormulaCellRow
            row(3) = intFormulaCellColumn
            row(4) = strFormulaSheetName
            row(5) = intFormulaType
            row(6) = strCellAddress
            row(7) = intCellRow
            row(8) = intCellColumn
            row(9) = strFaxData
            row(11) = intReptableGroupid
            row(10) = strSheetName
            row(12) = intFormulaRepetableid
            row(13) = strFormulaComment
            row(14) = strCellComment
            row(15) = strFormulacolor
            row(16) = strCellColor
            dsTemplateDesignerData.Tables(1).Rows.Add(row)
        Catch ex As Exception
            MsgBox(ex.Message.ToString)

        End Try
    End Sub


    ''' <summary>
    ''' Writes by position into table 2, in CreateCommentTable's column order. Errors are shown in a
    ''' message box and the row is dropped, as in the other Add methods.
    ''' </summary>
    Public Sub AddCommentData(strCellAddress As String, intCellRow As Integer, intCellColumn As Integer, strSheetName As String, strComment As String, RepeatableGroupId As Integer)
        Try
            Dim row As DataRow = dsTemplateDesignerData.Tables(2).NewRow()
            row(0) = strCellAddress
            row(1) = intCellRow
            row(2) = intCellColumn
            row(3) = strSheetName
            row(4) = strComment
            row(5) = RepeatableGroupId

            dsTemplateDesignerData.Tables(2).Rows.Add(row)
        Catch ex As Exception
            MsgBox(ex.Message.ToString)

        End Try
    End Sub


    ''' <summary>
    ''' Returns the DataSet field itself, so rows added later through this instance also appear in
    ''' the object the caller holds.
    ''' </summary>
    Public Function GetTemplateDesignerDataset() As DataSet
        Try
            Return dsTemplateDesignerData
        Catch ex As Exception
            MsgBox(ex.Message.ToString)

        End Try
    End Function


End Class

''' <summary>
''' Builds a configured user-service client for each request and performs the login exchange with
''' it. The disposal members here release nothing of their own.
''' </summary>
Public Class Userhelper
    Implements IDisposable
    ''' <summary>
    ''' Set by Dispose(Boolean) so repeated Dispose calls do no further work.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub


    ''' <summary>
    ''' Standard dispose pattern: SuppressFinalize tells the garbage collector that no finalizer
    ''' call is needed for this object.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#Region "Service Setup"
    ''' <summary>
    ''' Accepts the server certificate only when SslPolicyErrors is None, so a name mismatch, a
    ''' chain error or a missing certificate rejects the connection.
    ''' </summary>
    Private Function IgnoreCertificateErrorHandler(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

    Private Function CrateUserInstance() As Add_Ins_Helper.UserService.UserServiceClient
        Dim objUserService As Add_Ins_Helper.UserService.UserServiceClient
        Try
            ' ServicePointManager is process-wide, so this callback applies to HTTP connections
            ' across the application, not only to this client.
            System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf IgnoreCertificateErrorHandler
            Dim binding As New Global.System.ServiceModel.WSHttpBinding()
            ' Int32.MaxValue limits keep large messages and arrays from being cut off by default
            ' quotas. Send and receive timeouts are one hour each.
            binding.MaxBufferPoolSize = 2147483647
            binding.MaxReceivedMessageSize = 2147483647
            binding.ReceiveTimeout = New TimeSpan(1, 0, 0)
            binding.SendTimeout = New TimeSpan(1, 0, 0)
            ' Transport mode means HTTPS with no client credential at the transport level; the
            ' login details travel as call arguments instead.
            binding.Security.Mode = Global.System.ServiceModel.SecurityMode.Transport
            binding.Security.Transport.ClientCredentialType = Global.System.ServiceModel.HttpClientCredentialType.None
            binding.ReaderQuotas.MaxArrayLength = 2147483647
            binding.ReaderQuotas.MaxBytesPerRead = 2147483647

            objUserService = New Add_Ins_Helper.UserService.UserServiceClient(binding, GetEndpointAddress("UserService.svc"))
            ' A newly built client is in the Created state. Opening it here makes connection and
            ' certificate failures surface inside this Try rather than on the first service call.
            If objUserService.State <> ServiceModel.CommunicationState.Opened Then
                objUserService.Open()
            End If
            ' Any exception in this block is thrown on to the caller.
            Return objUserService
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

    Private Shared Function GetEndpointAddress(ByVal serviceName As String) As System.ServiceModel.EndpointAddress
        Dim _endpoint As System.ServiceModel.EndpointAddress = Nothing
        If _endpoint Is Nothing Then
            ' Build the service address from the base url
            Dim configFile As String = String.Empty
            configFile = TemplateDesignerData.strWSUrl + "/" + serviceName
            _endpoint = New System.ServiceModel.EndpointAddress(New Uri(configFile))

        End If
        ' Return what we have
        Return _endpoint
    End Function

    ''' <summary>
    ''' Encrypts the password through Marshalling before it leaves the process, then sends the email
    ''' and encrypted password to the service. The returned byte array is unpacked into an
    ''' Authentication. On success the client is closed; on any failure during the call, the
    ''' unpacking or the close, it is aborted and the exception goes to the caller.
    ''' </summary>
    Public Function LoginAuthentication(ByVal strEmailID As String, ByVal strPassword As String) As AlriDorNew.Authentication
        Try
            Dim marshalling As New Marshalling
            Dim autenticateByte() As Byte
            Dim strencrytedPassword As String
            strencrytedPassword = marshalling.Encrypt(strPassword, 0)
            Dim objUserService As Add_Ins_Helper.UserService.UserServiceClient = CrateUserInstance()
            ' If CrateUserInstance fails, its exception is thrown on from the call above.
            ' That is not a SoapException, so it passes through the Catch below.
            Try
                autenticateByte = objUserService.LoginAuthentication(strEmailID, strencrytedPassword)
                Dim objAuthentication As AlriDorNew.Authentication
                objAuthentication = marshalling.UnPackAuthentication_ByteArray(autenticateByte)
                objUserService.Close()
                Return objAuthentication
            Catch
                ' Abort is used rather than Close because Close on a faulted channel throws again
                ' and would hide the first exception. The bare Throw keeps that exception's
                ' original stack trace.
                objUserService.Abort()
                Throw
            End Try
        Catch ex As Web.Services.Protocols.SoapException
            Throw ex
        End Try
    End Function



End Class

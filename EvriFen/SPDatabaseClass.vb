' Runs SQL Server stored procedures and ad-hoc text queries for engagement data over a single
' connection per instance. Procedure calls follow a fixed order. InitializedCommand replaces the
' shared cmd, SetProcedure clears its parameters and sets a dbo-qualified name, and the caller
' adds parameters. DataSet_Procedure or ExecuteNonQuery then runs it. New reads the connection
' string from app settings, while the three-argument GetDataset can load a per-engagement string
' built by GetEngagementConnecionString. Some methods rethrow errors and others store them in
' SavingError.
Imports PVPLibrary
Imports System.Data.SqlClient

Public Class SPDatabaseClass

    ''' <summary>
    ''' Starts from a fresh command so nothing from an earlier call lingers. Fill opens and closes a
    ''' closed connection itself, so no explicit open is needed. The result lands in a table named
    ''' AddOrganizerPage.
    ''' </summary>
    Public Function AddOrganizer(ByVal intEngID As Long, ByVal intFormTypeID As Integer, ByVal intEngagementTypeID As Integer, ByVal TaxSoftWare As Engagement.TaxSoftwareEnum, ByVal intUserID As Integer, ByVal intParentFormId As Integer, ByVal intTaxYear As Integer) As DataSet
        Try
            InitializedCommand()
            SetProcedure("Proc_SPEngagementFormOrganizerAdd_NET")
            ' Values are added without explicit SQL types, so each type follows its .NET value;
            ' intEngID is Long, so @EngagementID is sent as a 64-bit integer.
            cmd.Parameters.Add("@EngagementID", intEngID)
            cmd.Parameters.Add("@ParentformId", intParentFormId)
            cmd.Parameters.Add("@FormTypeID", intFormTypeID)
            cmd.Parameters.Add("@EngagementTypeID", intEngagementTypeID)
            cmd.Parameters.Add("@TaxSoftwareID", TaxSoftWare)
            cmd.Parameters.Add("@UserID", intUserID)
            cmd.Parameters.Add("@TaxYear", intTaxYear)
            Return DataSet_Procedure("AddOrganizerPage")
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Backing field for the FromServiceCenter property.
    ''' </summary>
    Private blnFromServicecenter As Boolean
    ''' <summary>
    ''' One connection per instance, shared by cmd and most queries. It is created here, but New
    ''' sets its connection string.
    ''' </summary>
    Private conn As New SqlClient.SqlConnection
    ''' <summary>
    ''' Public, and replaced by each InitializedCommand call, so a reference a caller holds goes
    ''' stale after the next procedure call.
    ''' </summary>
    Public cmd As SqlClient.SqlCommand
    ''' <summary>
    ''' Holds the last error swallowed by Closeconnection, SaveEngagementInfo or
    ''' ChangeStatusOfEngagement. Nothing in this class clears it, so an old error stays until a
    ''' caller resets SavingError.
    ''' </summary>
    Private SPError As Exception
    Public Property SavingError() As Exception
        Get
            Return SPError
        End Get
        Set(ByVal Value As Exception)
            SPError = Value
        End Set
    End Property
    ''' <summary>
    ''' Snapshot filled by PopulateEngagementInfo and read by SaveEngagementInfo. If that call has
    ''' not run first, the resulting NullReferenceException is stored in SavingError.
    ''' </summary>
    Private engInfo As EngagementInfo
    ''' <summary>
    ''' Set by GetEngagementConnecionString to the DBConnectionID of the lookup row, or 0 when no
    ''' row is found.
    ''' </summary>
    Private intEngConID As Integer

    ''' <summary>
    ''' InitializedCommand can run before the connection string is set because cmd only holds a
    ''' reference to conn. A missing ConnectionString setting throws here, since ToString is called
    ''' on Nothing.
    ''' </summary>
    Public Sub New()
        InitializedCommand()
        conn.ConnectionString = System.Configuration.ConfigurationSettings.AppSettings("ConnectionString").ToString
    End Sub
    ''' <summary>
    ''' Drops the previous command and its parameters, then binds a new one to conn with a
    ''' 6000-second timeout.
    ''' </summary>
    Public Sub InitializedCommand()
        cmd = Nothing
        cmd = New SqlClient.SqlCommand
        cmd.Connection = conn
        cmd.CommandTimeout = 6000
    End Sub
    ''' <summary>
    ''' Parameters are cleared here as well, so SetProcedure alone is enough to reuse cmd. A name
    ''' such as Proc_GetPolicyData becomes dbo.Proc_GetPolicyData.
    ''' </summary>
    Public Sub SetProcedure(ByVal strProcName As String)
        cmd.Parameters.Clear()
        cmd.CommandText = "dbo." & strProcName
        cmd.CommandType = CommandType.StoredProcedure
    End Sub
    ''' <summary>
    ''' Open is attempted whenever the state is anything but Open. A failure is rethrown, unlike
    ''' Closeconnection, which stores its failure. Declared without a return type, so it returns
    ''' Nothing as Object.
    ''' </summary>
    Public Function Openconnection()
        Try
            If conn.State <> ConnectionState.Open Then
                conn.Open()
                cmd.Connection = conn
                cmd.CommandTimeout = 6000
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Close errors are not thrown but kept in SavingError, so a caller learns of them only by
    ''' checking that property.
    ''' </summary>
    Public Function Closeconnection()

        Try
            If conn.State <> ConnectionState.Closed Then conn.Close()

        Catch ex As Exception
            SPError = ex
        End Try

    End Function
    ''' <summary>
    ''' Copies the listed fields from eng into a new EngagementInfo, replacing any earlier snapshot.
    ''' A Nothing eng throws, because this method has no handler.
    ''' </summary>
    Public Function PopulateEngagementInfo(ByVal eng As Engagement)
        engInfo = New EngagementInfo
        engInfo.ID = eng.ID
        engInfo.ClientName = eng.ClientName
        engInfo.ClientNumber = eng.ClientNumber
        engInfo.Domain = eng.Domain
        engInfo.DomainID = eng.DomainID
        engInfo.DomainType = eng.DomainType
        engInfo.IsLeadSheetFirst = eng.IsLeadSheetFirst
        engInfo.LevelOfSatisfaction = eng.LevelOfSatisfaction
        engInfo.PrintCoverPage = eng.PrintCoverPage
        engInfo.PrintLeadSheet = eng.PrintLeadSheet
        engInfo.PrintNotes = eng.PrintNotes
        engInfo.PrintRSSSheet = eng.PrintRSSSheet
        engInfo.PrintSourceDoc = eng.PrintSourceDoc
        engInfo.ProcessedBy = eng.ProcessedBy
        engInfo.ReturnType = eng.ReturnType
        engInfo.TaxSoftware = eng.TaxSoftware
        engInfo.UserID = eng.UserID
        engInfo.FromServiceCenter = eng.FromServiceCenter
        engInfo.ClientReviewerID = eng.ClientReviewerID
        engInfo.ClientPreparerID = eng.ClientPreparerID
        engInfo.LockStatus = eng.LockStatus
        engInfo.Action = eng.Action

    End Function
    ''' <summary>
    ''' Runs only when Action has non-blank text, since a value of spaces is empty after Trim. It
    ''' does not call InitializedCommand, so it reuses cmd as the last call left it, with only its
    ''' parameters cleared by SetProcedure. The connection must already be open for ExecuteNonQuery.
    ''' </summary>
    Public Function SaveEngagementInfo()
        Try
            If Trim(engInfo.Action).Length > 0 Then
                SetProcedure("Proc_UpdateEngagementStatus_Net")
                Dim sqlpar As New System.Data.SqlClient.SqlParameter("@EngagementID", engInfo.ID)
                sqlpar.SqlDbType = SqlDbType.Int
                cmd.Parameters.Add(sqlpar)
                sqlpar = New System.Data.SqlClient.SqlParameter("@Action", engInfo.Action)
                sqlpar.SqlDbType = SqlDbType.VarChar
                cmd.Parameters.Add(sqlpar)
                ' As an output-only parameter, its empty initial value is not sent. The returned
                ' value stays in cmd.Parameters.
                sqlpar = New System.Data.SqlClient.SqlParameter("@Result", "")
                sqlpar.SqlDbType = SqlDbType.Int
                sqlpar.Direction = ParameterDirection.Output
                cmd.Parameters.Add(sqlpar)
                cmd.ExecuteNonQuery()
            End If

        Catch ex As Exception
            ' Errors are stored, not thrown, so the caller sees no exception and must check
            ' SavingError.
            SPError = ex
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when ExecuteNonQuery completes. On failure the exception goes to
    ''' SavingError and the function returns its default, False. The connection must already be
    ''' open, because ExecuteNonQuery does not open it.
    ''' </summary>
    Public Function ChangeStatusOfEngagement(ByVal intengagementid As Integer, ByVal strCode As String, Optional ByVal intGoStatus As Integer = 0) As Boolean
        Dim sqlParam As New System.Data.SqlClient.SqlParameter
        Try
            InitializedCommand()
            SetProcedure("Proc_UpdateEngagementStatus_Net")
            sqlParam = New System.Data.SqlClient.SqlParameter("@EngagementID", intengagementid)
            sqlParam.SqlDbType = SqlDbType.Int
            cmd.Parameters.Add(sqlParam)
            ' Maps intGoStatus to an @Action code: 2 gives "T", 0 gives "M", and any other value,
            ' such as 1 or -5, gives "E".
            If intGoStatus = 2 Then
                sqlParam = New System.Data.SqlClient.SqlParameter("@Action", "T")
                sqlParam.SqlDbType = SqlDbType.VarChar
                cmd.Parameters.Add(sqlParam)

            ElseIf intGoStatus = 0 Then
                sqlParam = New System.Data.SqlClient.SqlParameter("@Action", "M")
                sqlParam.SqlDbType = SqlDbType.VarChar
                cmd.Parameters.Add(sqlParam)

            Else
                sqlParam = New System.Data.SqlClient.SqlParameter("@Action", "E")
                sqlParam.SqlDbType = SqlDbType.VarChar
                cmd.Parameters.Add(sqlParam)
            End If

            sqlParam = New System.Data.SqlClient.SqlParameter("@Result", "")
            sqlParam.SqlDbType = SqlDbType.Int
            sqlParam.Direction = ParameterDirection.Output
            cmd.Parameters.Add(sqlParam)
            cmd.ExecuteNonQuery()
            ' Reached only when no exception occurs, so a False result means an error was stored.
            ChangeStatusOfEngagement = True
        Catch ex As Exception
            SPError = ex
        Finally
            sqlParam = Nothing
        End Try
    End Function
    Friend Function CheckDEO_RefData(ByVal intEngagementId As Integer, ByVal strCommasep As String) As DataSet
        Dim sqlpar As New System.Data.SqlClient.SqlParameter
        Dim ds As New DataSet
        Try
            InitializedCommand()
            SetProcedure("Proc_SPEngagementManager_PageData_NET")
            cmd.Parameters.Add("@EngagementID", intEngagementId)
            cmd.Parameters.Add("@EngagementFormID", strCommasep)
            ds = DataSet_Procedure("PopulateDEO_REF_Pages")

            Return ds
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Returns "N" for Nothing or any value equal to False, and "Y" otherwise. Under late binding,
    ''' 0 compares equal to False and gives "N", while 5 gives "Y".
    ''' </summary>
    Private Function ConvertDataColumn_Object(ByRef value As Object) As String
        If IsNothing(value) Then Return "N"
        If value = False Then Return "N"
        Return "Y"
    End Function
    ''' <summary>
    ''' Runs strsql as raw text through a local command, so the field cmd and its parameters are
    ''' untouched. Fill opens and closes conn if it was closed, and the result table takes the given
    ''' name.
    ''' </summary>
    Public Function GetDataset(ByVal strsql As String, ByVal strName_DataTable As String) As DataSet
        Try
            Dim cmd As New SqlClient.SqlCommand(strsql, conn)
            cmd.CommandTimeout = 6000
            Dim da As New SqlClient.SqlDataAdapter(cmd)
            Dim ds As New DataSet
            da.Fill(ds, strName_DataTable)
            Return ds
        Catch ex As Exception
            Throw ex

        End Try
    End Function
    ''' <summary>
    ''' Chooses the connection by engagement. An id of 0 uses conn as it is. A non-zero id loads a
    ''' per-engagement string only when conn has no string yet. Every branch uses the same conn
    ''' object, so a string set here stays for later calls.
    ''' </summary>
    Public Function GetDataset(ByVal strsql As String, ByVal strName_DataTable As String, ByVal intEngagementID As Integer) As DataSet
        Try
            Dim connEngTypeWise As SqlClient.SqlConnection
            If intEngagementID = 0 Then
                connEngTypeWise = conn
            ElseIf conn.ConnectionString = "" Then
                conn.ConnectionString = GetEngagementConnecionString(intEngagementID)
                connEngTypeWise = conn
            Else
                connEngTypeWise = conn
            End If

            Dim cmd As New SqlClient.SqlCommand(strsql, connEngTypeWise)
            cmd.CommandTimeout = 6000
            Dim da As New SqlClient.SqlDataAdapter(cmd)
            Dim ds As New DataSet
            da.Fill(ds, strName_DataTable)
            Return ds
        Catch ex As Exception

            Throw ex

        End Try
    End Function
    ''' <summary>
    ''' Uses conn directly with no timeout set, so the 30-second default applies. conn must already
    ''' be open, and the method returns the affected-row count.
    ''' </summary>
    Friend Function intExecuteNonQuery(ByVal strsql As String) As Integer
        Try
            Dim cmd As New System.Data.SqlClient.SqlCommand
            cmd.Connection = conn
            cmd.CommandType = CommandType.Text
            cmd.CommandText = strsql
            Return cmd.ExecuteNonQuery
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The ExecuteScalar result is converted to Integer on return. No rows gives Nothing, which
    ''' becomes 0, while DBNull or a non-numeric value throws.
    ''' </summary>
    Friend Function intExecuteScalar(ByVal strsql As String) As Integer
        Try
            Dim cmd As New System.Data.SqlClient.SqlCommand
            cmd.Connection = conn
            cmd.CommandType = CommandType.Text
            cmd.CommandText = strsql
            Return cmd.ExecuteScalar
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Works like intExecuteScalar but converts to String. No rows gives Nothing, and a DBNull
    ''' result throws on conversion.
    ''' </summary>
    Friend Function strExecuteScalar(ByVal strsql As String) As String
        Try
            Dim cmd As New System.Data.SqlClient.SqlCommand
            cmd.Connection = conn
            cmd.CommandType = CommandType.Text
            cmd.CommandText = strsql
            Return cmd.ExecuteScalar

        Catch ex As Exception
            Throw ex

        End Try
    End Function
    ''' <summary>
    ''' Fills from the shared cmd, so it must run after SetProcedure and the parameter adds. If
    ''' there are several result sets, the extra ones become strTableName1, strTableName2 and so on.
    ''' </summary>
    Public Function DataSet_Procedure(ByVal strTableName As String) As DataSet
        Try
            Dim da As New SqlClient.SqlDataAdapter()
            Dim ds As New DataSet()
            da.SelectCommand = cmd
            da.Fill(ds, strTableName)
            Return ds
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    ''' <summary>
    ''' Looks up the engagement's database through Func_GetDBConnection over the default conn,
    ''' passing id 0 to GetDataset. Only the first row is used. For DBConnectionID 7 with server S,
    ''' name N, login L and password P, the result is "server=S; DataBase=N; UID=L;PWD=P". No row,
    ''' or an id of 0 or below, gives an empty string, and the result is returned as Object.
    ''' </summary>
    Public Function GetEngagementConnecionString(ByVal intEngagementID As Integer)
        'connection string Enhancement
        'it will pass the engagement id and call Func_GetDBConnection, return the DBConnectionID, GetDBConnectionstring, EngagementConnectionSTring 
        Dim strSQL As String = "Select * From dbo.Func_GetDBConnection(" & intEngagementID & ")"
        Dim dsadmin As DataSet = GetDataset(strSQL, "SecConnection", 0)
        Dim datacolumn As DataTable = dsadmin.Tables("SecConnection")
        Dim strDBSERVER, strDBNAME, strDBLOGIN, strDBPASSWORD As Object
        ' Reset on each call so an earlier lookup's id cannot carry over when no row comes back.
        intEngConID = 0
        If datacolumn.Rows.Count > 0 Then
            intEngConID = datacolumn.Rows(0)("DBConnectionID")
            strDBSERVER = datacolumn.Rows(0)("DBServer")
            strDBNAME = datacolumn.Rows(0)("DBName")
            strDBLOGIN = datacolumn.Rows(0)("DBLogin")
            strDBPASSWORD = datacolumn.Rows(0)("DBPassword")
        End If
        datacolumn = Nothing
        dsadmin = Nothing
        If intEngConID > 0 Then
            Return "server=" & strDBSERVER & "; DataBase=" & strDBNAME & "; UID=" & strDBLOGIN & ";PWD=" & strDBPASSWORD
        Else
            Return ""
        End If

    End Function
    ''' <summary>
    ''' Needs an open connection for ExecuteNonQuery. Errors are rethrown after the result is set to
    ''' False, so a caller sees either True or an exception.
    ''' </summary>
    Public Function SavingForSubmitting(ByVal intSendFor As Integer, ByVal intSendTo As Integer, ByVal intEngagementID As Integer, ByVal strUserName As String) As Boolean
        Dim sqlpar As System.Data.SqlClient.SqlParameter
        Try
            InitializedCommand()
            SetProcedure("Proc_SubmitEngagement_Net")
            sqlpar = New System.Data.SqlClient.SqlParameter("@EngagementID", intEngagementID)
            sqlpar.SqlDbType = SqlDbType.Int
            cmd.Parameters.Add(sqlpar)
            sqlpar = New System.Data.SqlClient.SqlParameter("@SendTo", intSendTo)
            sqlpar.SqlDbType = SqlDbType.Int
            cmd.Parameters.Add(sqlpar)
            sqlpar = New System.Data.SqlClient.SqlParameter("@SendFor", intSendFor)
            sqlpar.SqlDbType = SqlDbType.Int
            cmd.Parameters.Add(sqlpar)
            sqlpar = New System.Data.SqlClient.SqlParameter("@UserName", strUserName)
            sqlpar.SqlDbType = SqlDbType.VarChar
            cmd.Parameters.Add(sqlpar)
            cmd.ExecuteNonQuery()
            SavingForSubmitting = True
            sqlpar = Nothing

        Catch ex As Exception
            SavingForSubmitting = False
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Opens conn if it is closed, and at the end closes it if it is open, which also closes a
    ''' connection the caller had opened. Returns a refusal message chosen by
    ''' SylanexEngagementStatusID, with strKey as the verb. For example, status 73 with "edit" gives
    ''' "You can not edit this engagement right now as it is in Printing process...". Any other
    ''' status gives an empty string.
    ''' </summary>
    Public Function GetEngagementStatus(ByVal intEngagementId As Integer, ByVal strKey As String) As String
        Dim strStatusMessage As String = ""
        Dim cmd As System.Data.SqlClient.SqlCommand
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        Dim i As Integer
        Dim intEngagementStatus As Object

        Try
            If conn.State = ConnectionState.Closed Then
                Openconnection()
            End If

            ' The engagement id is an Integer, so only digits enter the SQL text. with(nolock)
            ' reads without waiting on other transactions' locks.
            cmd = New SqlCommand("select EngagementTypeId, CustomerEngagementStatusID, isNull(IsBinder,0) as IsBinder, SylanexEngagementStatusID,ProcessedBy, ClientPreparerID, ClientReviewerID from spengagements with(nolock) where engagementid=" & intEngagementId, conn)
            da = New SqlDataAdapter(cmd)
            ds = New DataSet
            da.Fill(ds)
            For i = 0 To ds.Tables(0).Rows.Count - 1
                intEngagementStatus = ds.Tables(0).Rows(i).Item("SylanexEngagementStatusID")
                ' Checked for each row. A later matching row's message replaces an earlier one,
                ' while a row with an unlisted status keeps the previous message.
                If intEngagementStatus = 13 OrElse intEngagementStatus = 36 Then
                    strStatusMessage = "You can not " & strKey & " this engagement right now as another user is currently adding new source documents to it.  Please try again later."
                ElseIf intEngagementStatus = 71 OrElse intEngagementStatus = 72 OrElse intEngagementStatus = 73 OrElse intEngagementStatus = 74 OrElse intEngagementStatus = 75 Then
                    strStatusMessage = "You can not " & strKey & " this engagement right now as it is in Printing process. Please try again later."
                ElseIf intEngagementStatus = 45 OrElse intEngagementStatus = 46 Then
                    strStatusMessage = "You can not " & strKey & " this engagement right now as it is in Import process. Please try again later."
                ElseIf intEngagementStatus = 47 OrElse intEngagementStatus = 48 Then
                    strStatusMessage = "You can not " & strKey & " this engagement right now as it is in Export process. Please try again later."
                    'AX
                ElseIf intEngagementStatus = 76 OrElse intEngagementStatus = 77 OrElse intEngagementStatus = 78 OrElse intEngagementStatus = 79 OrElse intEngagementStatus = 80 OrElse intEngagementStatus = 81 OrElse intEngagementStatus = 82 Then
                    strStatusMessage = "You can not " & strKey & " this engagement right now as it is in AX Transfer process. Please try again later."
                End If
            Next

            If conn.State = ConnectionState.Open Then
                Closeconnection()
            End If
        Catch ex As Exception
            ' Closed on the failure path as well, before rethrowing.
            If conn.State = ConnectionState.Open Then
                Closeconnection()
            End If
            Throw ex
        Finally
            da = Nothing
            cmd = Nothing
            ds = Nothing
            ' Set in Finally, after cleanup, so on the success path the collected message is
            ' returned.
            GetEngagementStatus = strStatusMessage
        End Try
    End Function
    ''' <summary>
    ''' Result table is named RoleUseList. Fill manages the connection.
    ''' </summary>
    Public Function GetUserData(ByVal intEngId As Integer) As DataSet
        'To check whether a user is currently present in a role in any other engagement
        Try
            InitializedCommand()
            SetProcedure("Proc_EngRoleUserList")
            cmd.Parameters.Add("@EngagementID", intEngId)
            Return DataSet_Procedure("RoleUseList")
        Catch ex As Exception
            Throw ex

        End Try

    End Function
    ''' <summary>
    ''' Result table is named DomainStatus.
    ''' </summary>
    Public Function GetDomainEngStatus(ByVal intEngID As Integer) As DataSet
        'IsUnloader Facilty
        'Passing engagement id
        Try
            InitializedCommand()
            SetProcedure("Proc_DomainEngStatus")
            cmd.Parameters.Add("@EngagementID", intEngID)
            Return DataSet_Procedure("DomainStatus")
        Catch ex As Exception
            Throw ex

        End Try
    End Function
    ''' <summary>
    ''' Boolean and per instance, unlike SPCommonClass.FromServicecenter, which is a String.
    ''' </summary>
    Public Property FromServiceCenter() As Boolean
        Get
            Return blnFromServicecenter
        End Get
        Set(ByVal Value As Boolean)
            blnFromServicecenter = Value
        End Set
    End Property
    ''' <summary>
    ''' Passes the connection string rather than conn, so each adapter uses its own connection,
    ''' opened and closed by Fill. The relation is named after both columns; ID and ParentID give
    ''' ID_ParentID. Relations.Add adds constraints, so duplicate parent values, or child values
    ''' missing from the parent, throw. Both adapters are returned to the caller ByRef.
    ''' </summary>
    Public Function GetParentChildDataSet(ByRef daParent As SqlClient.SqlDataAdapter, ByRef daChild As SqlClient.SqlDataAdapter, ByVal strParentSQL As String, ByVal strChildSQL As String, ByVal strParentTable As String, ByVal strChildTable As String, ByVal strRelParentCol As String, ByVal strRelChildCol As String) As DataSet
        Dim ds As New DataSet

        daParent = New SqlClient.SqlDataAdapter(strParentSQL, conn.ConnectionString)
        daChild = New SqlClient.SqlDataAdapter(strChildSQL, conn.ConnectionString)
        daParent.Fill(ds, strParentTable)
        daChild.Fill(ds, strChildTable)
        Dim relation As New DataRelation(strRelParentCol & "_" & strRelChildCol, ds.Tables(strParentTable).Columns(strRelParentCol), ds.Tables(strChildTable).Columns(strRelChildCol))
        ds.Relations.Add(relation)
        Return ds

    End Function
    Public Function GetSPPolicy(ByVal sessionid As String, ByVal IntDomainID As Integer) As DataSet
        Try
            InitializedCommand()
            'set procedure
            SetProcedure("Proc_GetPolicyData")
            cmd.Parameters.Add("@DomainID", IntDomainID)
            Return DataSet_Procedure("PolicyData")
        Catch ex As Exception
            Throw ex
        End Try

    End Function
End Class

' Builds one in-memory DataSet for a single engagement by filling named tables from SQL Server and
' linking them with DataRelations. LoadData reads the engagement ID and then calls the loaders in
' a fixed order: Engagement, Page, PageReference, Form, FormReference, TreeFolder. Each relation
' needs its parent table already filled, so that order matters. All loaders share the connection,
' command and adapter fields and write into dsEngagement. Each loader catches its own errors and
' shows them in a message box, so the remaining loaders still run on whatever has been loaded so
' far.
Imports System.Data.SqlClient
Imports System.Configuration
Public Class EngDataSet
    Public dsEngagement As DataSet

    Dim da As SqlDataAdapter
    ''' <summary>
    ''' Built from the DBConnString app setting when the object is created. Fill opens and closes a
    ''' closed connection by itself, so the loaders never open it explicitly.
    ''' </summary>
    Dim con As SqlConnection = New SqlConnection(ConfigurationSettings.AppSettings("DBConnString"))
    Dim cmd As SqlCommand
    Dim lngEngId As Long
    Public Sub LoadData()
        Try
            ' Must be set before any loader runs, since every query binds @EngId to this field.
            lngEngId = CommonCode.intEngagementID
            LoadEngagement()
            LoadPage()
            LoadPageReferences()
            LoadInputForm()
            LoadFormReferences()
            LoadTreeFolder()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GalleVik")
            If con.State = ConnectionState.Open Then con.Close()
        End Try
    End Sub
    'Load Engagement table into dsEngagement
    Private Sub LoadEngagement()
        Try
            'Load database contents into dataset
            cmd = New SqlCommand("select *, (select DomainType from spdomains where domainid =spengagements.domainid) as DomainType from spengagements where engagementid =@EngId", con)
            cmd.Parameters.AddWithValue("@EngId", lngEngId)
            da = New SqlDataAdapter(cmd)
            ' A fresh DataSet on each load keeps a second LoadData call from running into stale
            ' tables and duplicate relation names left by the previous load.
            dsEngagement = New DataSet()
            da.Fill(dsEngagement, "Engagement")   'This refered the engagement table
            da.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GalleVik")
        End Try
    End Sub
    'Load Page table, add it to dataset and create relationship 
    Private Sub LoadPage()
        Try

            cmd = New SqlCommand("select * from spengagementpages where engagementid =@EngId", con)
            cmd.Parameters.AddWithValue("@EngId", lngEngId)
            da = New SqlDataAdapter(cmd)
            da.Fill(dsEngagement, "Page")
            'Create relationship
            Dim EngPage As DataRelation = New DataRelation("EngPage", dsEngagement.Tables("Engagement").Columns("EngagementID"), dsEngagement.Tables("Page").Columns("EngagementID"))
            dsEngagement.Relations.Add(EngPage)
            da.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GalleVik")
        End Try
    End Sub
    'Load page input field references
    Private Sub LoadPageReferences()
        Try
            ' Only form-field rows tied to a page are kept here; form-level references are loaded
            ' separately by LoadFormReferences.
            cmd = New SqlCommand("select * from spengagementformfield where engagementid =@EngId and engagementpageid is not null order by engagementpageid", con)
            cmd.Parameters.AddWithValue("@EngId", lngEngId)
            da = New SqlDataAdapter(cmd)
            da.Fill(dsEngagement, "PageReference")
            'Creata relationship
            Dim PageRef As DataRelation = New DataRelation("PageRef", dsEngagement.Tables("Page").Columns("EngagementPageID"), dsEngagement.Tables("PageReference").Columns("EngagementPageID"))
            dsEngagement.Relations.Add(PageRef)
            da.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GalleVik")
            If con.State = ConnectionState.Open Then con.Close()
        End Try
    End Sub
    'Load Input Form Table 
    Private Sub LoadInputForm()
        Try
            ' Two subqueries add the ParentFolderID of the form's master folder and the
            ' FormTypeDwpCode of its form type. Rows come back in sequenceNumber order.
            cmd = New SqlCommand("select a.*,(select ParentFolderId from spengagementfoldertree where engagementfoldertreeid=a.MasterFolderID) as ParentFolderID, (select FormTypeDwpCode from spformtype where formtypeid=a.formtypeid) as FormTypeDwpCode from spengagementforms a where a.engagementid =@EngId order by sequenceNumber", con)
            cmd.Parameters.AddWithValue("@EngId", lngEngId)
            da = New SqlDataAdapter(cmd)
            da.Fill(dsEngagement, "Form")
            'Create Relationship between Engagement and Form
            Dim EngForm As DataRelation = New DataRelation("EngForm", dsEngagement.Tables("Engagement").Columns("EngagementID"), dsEngagement.Tables("Form").Columns("EngagementID"))
            dsEngagement.Relations.Add(EngForm)
            da.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GalleVik")
        End Try
    End Sub

    Private Sub LoadFormReferences()
        'Load Form Reference into dataset and creata relationship 
        Try
            ' Keeps only rows attached to a form whose reftype is 'R'. The FormRef relation needs
            ' the Form table from LoadInputForm to exist first.
            cmd = New SqlCommand("select * from spengagementformfield where engagementid =@EngId and engagementformid is not null and reftype='R' order by engagementpageid", con)
            cmd.Parameters.AddWithValue("@EngId", lngEngId)
            da = New SqlDataAdapter(cmd)
            da.Fill(dsEngagement, "FormReference")
            Dim FormRef As DataRelation = New DataRelation("FormRef", dsEngagement.Tables("Form").Columns("EngagementFormID"), dsEngagement.Tables("FormReference").Columns("EngagementFormID"))
            dsEngagement.Relations.Add(FormRef)
            da.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GalleVik")
        End Try
    End Sub

    ''' <summary>
    ''' LoadResponse builds its relation on the Note table created here, so this must run before it.
    ''' </summary>
    Private Sub LoadNote()
        'Load note table 
        Try
            cmd = New SqlCommand("select * from spopenitem where engagementid =@EngId", con)
            cmd.Parameters.AddWithValue("@EngId", lngEngId)
            da = New SqlDataAdapter(cmd)
            da.Fill(dsEngagement, "Note")
            Dim EngNote As DataRelation = New DataRelation("EngNote", dsEngagement.Tables("Engagement").Columns("EngagementID"), dsEngagement.Tables("Note").Columns("EngagementID"))
            dsEngagement.Relations.Add(EngNote)
            da.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GalleVik")
        End Try
    End Sub
    Private Sub LoadResponse()
        'Load Response Table 
        Try
            ' spresponse is filtered through spopenitem because responses are matched to this
            ' engagement only by their openitemid.
            cmd = New SqlCommand("select * from spresponse where openitemid in (select openitemid from spopenitem where engagementid =@EngId)", con)
            cmd.Parameters.AddWithValue("@EngId", lngEngId)
            da = New SqlDataAdapter(cmd)
            da.Fill(dsEngagement, "Response")
            Dim NoteResponse As DataRelation = New DataRelation("NoteResponse", dsEngagement.Tables("Note").Columns("OpenItemID"), dsEngagement.Tables("Response").Columns("OpenItemID"))
            dsEngagement.Relations.Add(NoteResponse)

            da.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "GalleVik")
        End Try
    End Sub
    'Create Relationship between Engagement and TreeFolder and load treefolder
    Private Sub LoadTreeFolder()
        Try
            ' Keeps folders that are displayed, not deletable and have isProformad 'N', and
            ' excludes two fixed parent folder names; without wildcards, NOT LIKE acts as a plain
            ' inequality. Rows are ordered by deep.
            cmd = New SqlCommand("select * from spengagementfoldertree where engagementid=@EngId and todisplay='Y' and candelete='N' and isProformad='N' and (parentfoldername not like '2106' and parentfoldername not like '8829') order by deep", con)
            cmd.Parameters.AddWithValue("@EngId", lngEngId)
            da = New SqlDataAdapter(cmd)
            da.Fill(dsEngagement, "TreeFolder")
            Dim EngTreeFolder As DataRelation = New DataRelation("EngTreeFolder", dsEngagement.Tables("Engagement").Columns("EngagementID"), dsEngagement.Tables("TreeFolder").Columns("EngagementID"))
            dsEngagement.Relations.Add(EngTreeFolder)
            da.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GalleVik")
        End Try
    End Sub

    ''' <summary>
    ''' Counts the PageReference rows for two pages, first the third Page row in table order and
    ''' then the sixth in SequenceNumber order. It needs at least three and six Page rows
    ''' respectively.
    ''' </summary>
    Private Sub ExtraCode()
        Dim PageRefView As DataView
        Dim PageView As DataView
        Dim dtPageRef As DataTable
        dtPageRef = dsEngagement.Tables("PageReference")
        ' DefaultView belongs to the table, so the RowFilter set below also filters every other
        ' user of this table's default view.
        PageRefView = dtPageRef.DefaultView
        PageRefView.RowFilter = "EngagementPageID=" & dsEngagement.Tables("Page").Rows(2)("EngagementPageID")
        MessageBox.Show(PageRefView.Count, "GalleVik")
        PageView = dsEngagement.Tables("Page").DefaultView
        PageView.Sort = "SequenceNumber"
        PageRefView.RowFilter = "EngagementPageID=" & PageView.Item(5)("EngagementPageID")
        MessageBox.Show(PageRefView.Count, "GalleVik")
    End Sub
End Class

''' <summary>
''' A popup date picker built on a MonthCalendar that passes the date as text through SelectedDate.
''' The caller sets SelectedDate before showing the form, and Load moves the calendar to that date.
''' Picking a day or pressing Enter stores the selection's end date and closes the form, while
''' Escape closes it and leaves the value unchanged. Errors are written to WriteErrorInFile instead
''' of being raised.
''' </summary>
Public Class PopCalendar

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private strSelectedDate As String = ""

    Private Sub PopDropDown_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' CDate parses the text with the current culture, so text that cannot be parsed
            ' throws, is logged, and leaves the calendar on its default date.
            If Len(strSelectedDate) <> 0 Then MonthCalendar.SetDate(CDate(strSelectedDate))
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    Private Sub MonthCalendar_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar.DateSelected
        Try
            strSelectedDate = MonthCalendar.SelectionEnd
            Me.Close()
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    Private Sub MonthCalendar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MonthCalendar.KeyPress
        Try
            ' Keys.Escape and Keys.Enter equal the character codes 27 and 13, so comparing them
            ' with Asc of the typed character works.
            If Asc(e.KeyChar) = Keys.Escape Then
                Me.Close()
            ElseIf Asc(e.KeyChar) = Keys.Enter Then
                strSelectedDate = MonthCalendar.SelectionEnd
                Me.Close()
            End If
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    Public Property SelectedDate() As String
        Get
            Return strSelectedDate
        End Get
        Set(ByVal Value As String)
            strSelectedDate = Value
        End Set
    End Property

End Class

''' <summary>
''' A popup list that reports the chosen item's value through SelectedValue. The caller sets
''' SelectedValue, and optionally DisableForm, then fills the list with one of the ShowDropDown
''' methods and shows the form. Double-clicking or pressing Enter copies the list's current value
''' into SelectedValue and closes the form, while Escape closes it without a change. When
''' DisableForm is set, a double-click instead puts the list back on the stored value, so the result
''' stays as it was given.
''' </summary>
Public Class PopListBox

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private strSelectedValue As String = ""
    Private blnDisableForm As Boolean = False
    Private intLength As Integer = 0

    Private Sub PopDropDown_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ListBox.SelectedValue = strSelectedValue
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    Public Property DisableForm() As Boolean
        Get
            Return blnDisableForm
        End Get
        Set(ByVal Value As Boolean)
            blnDisableForm = Value
        End Set
    End Property

    Public Property SelectedValue() As String
        Get
            Return strSelectedValue
        End Get
        Set(ByVal Value As String)
            strSelectedValue = Value
        End Set
    End Property

    Private Sub ListBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox.DoubleClick
        Try
            ' Only the double-click path checks DisableForm, and Enter always takes the list's
            ' value.
            If blnDisableForm = True Then
                ListBox.SelectedValue = strSelectedValue
            Else
                strSelectedValue = ListBox.SelectedValue
            End If
            Me.Close()
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    Private Sub ComboBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox.KeyPress
        Try
            If Asc(e.KeyChar) = Keys.Escape Then
                Me.Close()
            ElseIf Asc(e.KeyChar) = Keys.Enter Then
                strSelectedValue = ListBox.SelectedValue
                Me.Close()
            End If
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try
    End Sub

    Public Overloads Sub ShowDropDown(ByVal argDV As DataView, ByVal blnIsState As Boolean)
        ' dv refers to the caller's DataView, so the row filter set below also applies to argDV.
        Dim dv As DataView = argDV
        If blnIsState = True Then
            Try
                Dim states As String, strState() As String
                ' For States "TX,CA" the filter becomes ParameterDetailValue IN
                ' ('TX','CA','US','','0'), and with no States only 'US', '' and '0' are kept. Any
                ' error while building or setting the filter is ignored, and the view is listed
                ' without that filter.
                If Not objEMA.objEngagement.States Is Nothing AndAlso _
                    objEMA.objEngagement.States.Length > 0 Then
                    strState = Split(objEMA.objEngagement.States, ",", , CompareMethod.Text)
                    states = Join(strState, "','")
                    states = "'" & states & "','US','','0'"
                Else
                    states = "'US','','0'"
                End If
                dv.RowFilter = "ParameterDetailValue IN (" & states & ")"
            Catch exRowFilter As Exception

            End Try
        End If
        ListBox.DataSource = dv
        ListBox.DisplayMember = dv.Table.Columns("ParameterDetailName").ToString()
        ListBox.ValueMember = dv.Table.Columns("ParameterDetailValue").ToString()
        ' An empty stored value leaves the list on the selection the binding gives it.
        If Len(strSelectedValue) <> 0 Then
            ListBox.SelectedValue = strSelectedValue
        End If
        Dim intMax As Integer = 0
        Dim i As Integer = 0
        Dim intTotal As Integer = dv.Count - 1
        Dim intNewMax As Integer = 0
        ' Finds the longest text in the view's third column, and an empty view skips the loop and
        ' leaves the width at 0.
        For i = 0 To intTotal
            intNewMax = Len(dv(i)(2).ToString())
            If intMax < intNewMax Then
                intMax = intNewMax
            End If
            intNewMax = 0
        Next
        ' Allows about 5 pixels per character, so a longest text of 20 characters gives a scroll
        ' width of 100.
        ListBox.HorizontalExtent = intMax * 5
        dv = Nothing
    End Sub

    Public Sub ShowDropDownFromString(ByVal strDD As String)
        Dim arrDD() As String = Split(strDD, ",", , CompareMethod.Binary)
        For i = 0 To arrDD.Length - 1
            ' Each item loses its first and last character, so "'Yes','No'" lists Yes and No.
            ' Items shorter than two characters are listed as empty text.
            ListBox.Items.Add(Mid(arrDD(i), 2, Math.Max(arrDD(i).Length - 2, 0)))
        Next
    End Sub

    ''' <summary>
    ''' Strips the first and last character of each comma-separated code, then adds the Value of
    ''' every proforma entry from index 1 to the upper bound whose FieldDWPCode matches. A code that
    ''' matches no entry adds nothing, and a code that matches several entries adds each of them.
    ''' </summary>
    Public Sub ShowDropDownFromProforma(ByVal strDD As String)
        Dim arrDD() As String = Split(strDD, ",", , CompareMethod.Binary)
        For i = 0 To arrDD.Length - 1
            For j = 1 To UBound(objRENVIVAN.objEngagement.arrRENVIVANProformadData)
                If objRENVIVAN.objEngagement.arrRENVIVANProformadData(j).FieldDWPCode = Mid(arrDD(i), 2, Math.Max(arrDD(i).Length - 2, 0)) Then
                    ListBox.Items.Add(objRENVIVAN.objEngagement.arrRENVIVANProformadData(j).Value)
                End If
            Next
        Next
    End Sub

End Class

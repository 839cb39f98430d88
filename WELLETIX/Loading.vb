''' <summary>
''' Shows a loading window whose fixed message is passed to the constructor and whose second label
''' is refreshed from CurrentActivity on each Timer1 tick. When built with blnclose set to True, the
''' window closes itself on the first tick that finds the shared blnInProcess flag False.
''' </summary>
Public Class Loading

    Dim strMessage As String
    Dim strCurrentActivity As String = ""
    Dim blnclose As Boolean

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Only the overloads that take a message start Timer1, so a window made with the parameterless
    ''' constructor never shows CurrentActivity and never closes itself.
    ''' </summary>
    Public Sub New(ByVal strMessage As String)
        Me.New()

        Control.CheckForIllegalCrossThreadCalls = False
        Me.Timer1.Start()

        Me.strMessage = strMessage
    End Sub

    Public Sub New(ByVal strMessage As String, ByVal blnclose As Boolean)
        Me.New()

        Control.CheckForIllegalCrossThreadCalls = False
        Me.Timer1.Start()

        Me.strMessage = strMessage
        Me.blnclose = blnclose
    End Sub

    Public Property CurrentActivity() As String
        Get
            Return strCurrentActivity
        End Get
        Set(ByVal value As String)
            strCurrentActivity = value
        End Set
    End Property
    Private Sub Loading_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Label1.Text = strMessage
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The close check runs on every tick, so the window closes within one timer interval after
    ''' blnInProcess turns False.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Me.lblCurrActivity.Text = strCurrentActivity

            If blnclose = True Then
                If blnInProcess = False Then
                    Me.Close()
                End If

            End If

        Catch exThread As System.Threading.ThreadAbortException
            System.Threading.Thread.ResetAbort()
            'Catch the thread abort Exception here .

        Catch ex As Exception

        End Try


    End Sub
End Class

''' <summary>
''' Shows a waiting screen on which a label scrolls right to left on one timer, while a second timer
''' or the refresh button asks objRENVIVAN to reload its controls. ActivateQueueWaiting must run
''' first to place the label and buttons and start both timers. The shared flag blnLoadingControls
''' blocks a second reload while one is running. Both timers stop before a reload and restart here
''' only if it throws.
''' </summary>
Public Class UCSPVQueueWaiting

    ''' <summary>
    ''' Set True when a reload starts; this class clears it only when a reload fails.
    ''' </summary>
    Public blnLoadingControls As Boolean = False

    Private Sub UCSPVQueueWaiting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Timer_Refresh_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_Refresh.Tick

        Try
            If Not blnLoadingControls Then
                blnLoadingControls = True
                Timer_Refresh.Stop()
                Timer_Scroll.Stop()
                objRENVIVAN.LoadControls(True)
            End If
        Catch ex As Exception
            ' Clearing the flag and restarting both timers lets the next tick try the reload
            ' again.
            WriteErrorInFile(ex, True, 0)
            blnLoadingControls = False
            Timer_Scroll.Start()
            Timer_Refresh.Start()
        End Try


    End Sub
    Private Sub Timer_Scroll_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_Scroll.Tick

        ScrollLabel()

    End Sub
    Private Sub ScrollLabel()

        ' When the label's right edge passes 50 pixels from the left, it restarts at objRENVIVAN's
        ' right edge. At 2 pixels every 20 ms it moves about 100 pixels a second.
        If lblMarquee.Left + lblMarquee.Width < 50 Then lblMarquee.Left = objRENVIVAN.Width
        lblMarquee.Left = lblMarquee.Left - 2

    End Sub
    Private Sub SetControls()

        lblMarquee.Left = objRENVIVAN.Width - 30
        ' The buttons sit 200 pixels below the label's top.
        lblMarquee.Top = objRENVIVAN.Height / 2 - 50

        ' Example: with a width of 800 and a button width of 100, Left is 320, and btnClose then
        ' starts at 430.
        btnRefresh.Left = (objRENVIVAN.Width - btnRefresh.Width) / 2 - 30
        btnRefresh.Top = lblMarquee.Top + 200

        btnClose.Left = btnRefresh.Left + btnRefresh.Width + 10
        btnClose.Top = lblMarquee.Top + 200

    End Sub

    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click

        Try
            ' Same guarded reload as the refresh tick.
            If Not blnLoadingControls Then
                blnLoadingControls = True
                Timer_Refresh.Stop()
                Timer_Scroll.Stop()
                objRENVIVAN.LoadControls(True)
            End If
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
            blnLoadingControls = False
            Timer_Scroll.Start()
            Timer_Refresh.Start()
        End Try


    End Sub
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Try
            ' Set before Close so it already holds True while the form closes.
            objRENVIVAN.blnSaved = True
            objRENVIVAN.Close()
        Catch ex As Exception
            WriteErrorInFile(ex, True, 0)
        End Try


    End Sub
    Public Sub ActivateQueueWaiting()

        SetControls()

        Timer_Scroll.Start()
        Timer_Refresh.Start()

    End Sub
End Class

Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' SPCommonClass.ShowErrorLogForm as DORLEVIKMainSupport calls it (image left out): the error
''' dialog opens, logs its message to ServerError.txt and reports the button pressed.
''' </summary>
Public Class ErrorLogTests

    <Fact>
    Public Sub ShowErrorLogFormOpensTheDialogAndAppendsToServerError()
        Dim strLog As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ServerError.txt")
        File.WriteAllText(strLog, "earlier entry" & Environment.NewLine)
        Dim strSeen As String = Nothing
        Dim blnImage As Boolean

        ' The dialog is modal: a timer on this thread finds it, reads it and presses Cancel.
        Dim tmr As New Timer With {.Interval = 200}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In Application.OpenForms
                                     If TypeOf frm Is EvriFen.ErrorDisplay Then
                                         tmr.Stop()
                                         strSeen = frm.Controls.Find("LblHeadingError", True)(0).Text
                                         blnImage = CType(frm.Controls.Find("PicError", True)(0), PictureBox).Image IsNot Nothing
                                         CType(frm.Controls.Find("BtnCancel", True)(0), Button).PerformClick()
                                         Exit For
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Dim objCommon As New EvriFen.SPCommonClass
        objCommon.ShowErrorLogForm(False, True, True, False, "7", "Server busy", , New Exception("The service is not reachable"))
        tmr.Dispose()

        Assert.NotNull(strSeen)
        Assert.EndsWith("7", strSeen)
        Assert.True(blnImage)
        Assert.True(objCommon.Cancel)
        Assert.False(objCommon.Retry)
        Dim strText As String = File.ReadAllText(strLog)
        Assert.StartsWith("earlier entry", strText)
        Assert.Contains("The service is not reachable", strText)
    End Sub

End Class

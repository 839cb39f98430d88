''' <summary>
''' The Add Document dialog's prompt: type 1 asks Yes or No, type 2 only tells (OK). Result gives
''' the text of the button pressed, or Nothing when the window was closed.
''' </summary>
Public Class AddDocMessage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The constructor sets button captions by type, and one click handler serves both buttons,
    ''' storing the clicked caption and then closing the form, so Result reads whichever caption the
    ''' constructor chose.
    ''' </summary>
    Private formResult As String

    Public Sub New(ByVal strMessage As String, ByVal intType As Integer)
        InitializeComponent()
        lblMessage.Text = strMessage
        ' Any type other than 1, not only 2, gives the single OK button.
        If intType = 1 Then
            Button1.Text = "Yes"
            Button2.Text = "No"
        Else
            Button1.Text = "OK"
            Button2.Visible = False
            ' Centers the lone OK button: (394 - 75) \ 2 gives Left = 159.
            Button1.Left = (Me.ClientSize.Width - Button1.Width) \ 2
        End If
    End Sub

    Public Function Result() As String
        Return formResult
    End Function

    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click
        formResult = CType(sender, System.Windows.Forms.Button).Text
        Me.Close()
    End Sub

    Private Sub InitializeComponent()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(12, 15)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(370, 36)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(116, 58)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(204, 58)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        '
        'AddDocMessage
        '
        Me.BackColor = System.Drawing.Color.FromArgb(193, 219, 255)
        Me.ClientSize = New System.Drawing.Size(394, 92)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lblMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddDocMessage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GalleVik"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class

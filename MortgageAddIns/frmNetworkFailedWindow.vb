''' <summary>
''' Tells the user that the GalleVik server can't be reached; CommonFunction.NetworkFailedWindow
''' shows it when the connectivity check fails.
''' </summary>
Public Class frmNetworkFailedWindow
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(12, 15)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(330, 36)
        Me.lblMessage.Text = "Unable to connect to the GalleVik server. Please check your network connection and try again."
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(140, 58)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.Text = "OK"
        '
        'frmNetworkFailedWindow
        '
        Me.AcceptButton = Me.btnOK
        Me.BackColor = System.Drawing.Color.FromArgb(193, 219, 255)
        Me.ClientSize = New System.Drawing.Size(354, 92)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNetworkFailedWindow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GalleVik"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblMessage As System.Windows.Forms.Label
    ''' <summary>
    ''' Enter also presses this button, since it is the form's AcceptButton and returns
    ''' DialogResult.OK.
    ''' </summary>
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class

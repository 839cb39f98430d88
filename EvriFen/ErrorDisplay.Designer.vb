<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ErrorDisplay
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ErrorDisplay))
        Me.Label1 = New System.Windows.Forms.Label
        Me.LblHeadingError = New System.Windows.Forms.Label
        Me.ImgErrorList = New System.Windows.Forms.ImageList(Me.components)
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.BtnLogOff = New System.Windows.Forms.Button
        Me.PicError = New System.Windows.Forms.PictureBox
        Me.btnRetry = New System.Windows.Forms.Button
        Me.errMsg = New System.Windows.Forms.TextBox
        Me.lblErrorDetail = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label1.Location = New System.Drawing.Point(112, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(214, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please contact SylaNex Support"
        '
        'LblHeadingError
        '
        Me.LblHeadingError.AutoSize = True
        Me.LblHeadingError.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHeadingError.ForeColor = System.Drawing.Color.Red
        Me.LblHeadingError.Location = New System.Drawing.Point(112, 12)
        Me.LblHeadingError.Name = "LblHeadingError"
        Me.LblHeadingError.Size = New System.Drawing.Size(134, 19)
        Me.LblHeadingError.TabIndex = 1
        Me.LblHeadingError.Text = "Server Error No:-"
        '
        'ImgErrorList
        '
        Me.ImgErrorList.ImageSize = New System.Drawing.Size(50, 50)
        Me.ImgErrorList.ImageStream = CType(resources.GetObject("ImgErrorList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgErrorList.TransparentColor = System.Drawing.Color.Black
        '
        'BtnCancel
        '
        Me.BtnCancel.BackColor = System.Drawing.Color.Gray
        Me.BtnCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCancel.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BtnCancel.Location = New System.Drawing.Point(392, 46)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(72, 24)
        Me.BtnCancel.TabIndex = 5
        Me.BtnCancel.Text = "&Cancel"
        '
        'BtnLogOff
        '
        Me.BtnLogOff.BackColor = System.Drawing.Color.Gray
        Me.BtnLogOff.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnLogOff.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BtnLogOff.Location = New System.Drawing.Point(392, 74)
        Me.BtnLogOff.Name = "BtnLogOff"
        Me.BtnLogOff.Size = New System.Drawing.Size(72, 24)
        Me.BtnLogOff.TabIndex = 6
        Me.BtnLogOff.Text = "&Login"
        '
        'PicError
        '
        Me.PicError.Location = New System.Drawing.Point(21, 16)
        Me.PicError.Name = "PicError"
        Me.PicError.Size = New System.Drawing.Size(72, 56)
        Me.PicError.TabIndex = 7
        Me.PicError.TabStop = False
        '
        'btnRetry
        '
        Me.btnRetry.BackColor = System.Drawing.Color.Gray
        Me.btnRetry.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRetry.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.btnRetry.Location = New System.Drawing.Point(392, 16)
        Me.btnRetry.Name = "btnRetry"
        Me.btnRetry.Size = New System.Drawing.Size(72, 24)
        Me.btnRetry.TabIndex = 8
        Me.btnRetry.Text = "&Retry"
        '
        'errMsg
        '
        Me.errMsg.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.errMsg.Enabled = False
        Me.errMsg.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.errMsg.Location = New System.Drawing.Point(9, 126)
        Me.errMsg.Multiline = True
        Me.errMsg.Name = "errMsg"
        Me.errMsg.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.errMsg.Size = New System.Drawing.Size(456, 84)
        Me.errMsg.TabIndex = 10
        Me.errMsg.Text = ""
        '
        'lblErrorDetail
        '
        Me.lblErrorDetail.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblErrorDetail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblErrorDetail.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblErrorDetail.Location = New System.Drawing.Point(112, 40)
        Me.lblErrorDetail.Multiline = True
        Me.lblErrorDetail.Name = "lblErrorDetail"
        Me.lblErrorDetail.ReadOnly = True
        Me.lblErrorDetail.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.lblErrorDetail.Size = New System.Drawing.Size(256, 48)
        Me.lblErrorDetail.TabIndex = 12
        Me.lblErrorDetail.Text = ""
        '
        'ErrorDisplay
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(470, 214)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblErrorDetail)
        Me.Controls.Add(Me.errMsg)
        Me.Controls.Add(Me.LblHeadingError)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnRetry)
        Me.Controls.Add(Me.PicError)
        Me.Controls.Add(Me.BtnLogOff)
        Me.Controls.Add(Me.BtnCancel)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ErrorDisplay"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Error Display"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImgErrorList As System.Windows.Forms.ImageList
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents LblHeadingError As System.Windows.Forms.Label
    Friend WithEvents PicError As System.Windows.Forms.PictureBox
    Friend WithEvents BtnLogOff As System.Windows.Forms.Button
    Friend WithEvents btnRetry As System.Windows.Forms.Button
    Friend WithEvents errMsg As System.Windows.Forms.TextBox
    Friend WithEvents lblErrorDetail As System.Windows.Forms.TextBox
End Class

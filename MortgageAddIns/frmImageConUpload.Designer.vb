<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImageConUpload
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImageConUpload))
        Me.lblUploaded = New Telerik.WinControls.UI.RadLabel()
        Me.lblProcessed = New Telerik.WinControls.UI.RadLabel()
        Me.pgbUploaded = New Telerik.WinControls.UI.RadProgressBar()
        Me.pgbProcessed = New Telerik.WinControls.UI.RadProgressBar()
        Me.RadLabel4 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel5 = New Telerik.WinControls.UI.RadLabel()
        Me.lblBorrowerName = New Telerik.WinControls.UI.RadLabel()
        Me.lblLoanID = New Telerik.WinControls.UI.RadLabel()
        Me.lblApplicationID = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.lblStatus = New System.Windows.Forms.Label()
        CType(Me.lblUploaded, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblProcessed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pgbUploaded, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pgbProcessed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBorrowerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLoanID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblApplicationID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblUploaded
        '
        Me.lblUploaded.Location = New System.Drawing.Point(605, 147)
        Me.lblUploaded.Name = "lblUploaded"
        Me.lblUploaded.Size = New System.Drawing.Size(64, 17)
        Me.lblUploaded.TabIndex = 18
        Me.lblUploaded.Text = "(10 of 20)"
        '
        'lblProcessed
        '
        Me.lblProcessed.Location = New System.Drawing.Point(605, 122)
        Me.lblProcessed.Name = "lblProcessed"
        Me.lblProcessed.Size = New System.Drawing.Size(64, 17)
        Me.lblProcessed.TabIndex = 17
        Me.lblProcessed.Text = "(10 of 20)"
        '
        'pgbUploaded
        '
        Me.pgbUploaded.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pgbUploaded.ForeColor = System.Drawing.Color.FromArgb(CType(CType(103, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.pgbUploaded.ImageIndex = -1
        Me.pgbUploaded.ImageKey = ""
        Me.pgbUploaded.ImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pgbUploaded.Location = New System.Drawing.Point(146, 147)
        Me.pgbUploaded.Name = "pgbUploaded"
        Me.pgbUploaded.RootElement.ForeColor = System.Drawing.Color.FromArgb(CType(CType(103, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.pgbUploaded.SeparatorColor1 = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.pgbUploaded.SeparatorColor2 = System.Drawing.Color.White
        Me.pgbUploaded.SeparatorColor3 = System.Drawing.Color.White
        Me.pgbUploaded.SeparatorColor4 = System.Drawing.Color.White
        Me.pgbUploaded.SeparatorWidth = 4
        Me.pgbUploaded.Size = New System.Drawing.Size(453, 15)
        Me.pgbUploaded.StepWidth = 13
        Me.pgbUploaded.TabIndex = 21
        '
        'pgbProcessed
        '
        Me.pgbProcessed.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pgbProcessed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(103, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.pgbProcessed.ImageIndex = -1
        Me.pgbProcessed.ImageKey = ""
        Me.pgbProcessed.ImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pgbProcessed.Location = New System.Drawing.Point(146, 122)
        Me.pgbProcessed.Name = "pgbProcessed"
        Me.pgbProcessed.RootElement.ForeColor = System.Drawing.Color.FromArgb(CType(CType(103, Byte), Integer), CType(CType(226, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.pgbProcessed.SeparatorColor1 = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.pgbProcessed.SeparatorColor2 = System.Drawing.Color.White
        Me.pgbProcessed.SeparatorColor3 = System.Drawing.Color.White
        Me.pgbProcessed.SeparatorColor4 = System.Drawing.Color.White
        Me.pgbProcessed.SeparatorWidth = 4
        Me.pgbProcessed.Size = New System.Drawing.Size(453, 15)
        Me.pgbProcessed.StepWidth = 13
        Me.pgbProcessed.TabIndex = 20
        '
        'RadLabel4
        '
        Me.RadLabel4.Location = New System.Drawing.Point(15, 146)
        Me.RadLabel4.Name = "RadLabel4"
        Me.RadLabel4.Size = New System.Drawing.Size(106, 17)
        Me.RadLabel4.TabIndex = 15
        Me.RadLabel4.Text = "Pages Uploaded :"
        '
        'RadLabel5
        '
        Me.RadLabel5.Location = New System.Drawing.Point(15, 119)
        Me.RadLabel5.Name = "RadLabel5"
        Me.RadLabel5.Size = New System.Drawing.Size(109, 17)
        Me.RadLabel5.TabIndex = 13
        Me.RadLabel5.Text = "Pages Processed :"
        '
        'lblBorrowerName
        '
        Me.lblBorrowerName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBorrowerName.Location = New System.Drawing.Point(146, 71)
        Me.lblBorrowerName.Name = "lblBorrowerName"
        Me.lblBorrowerName.Size = New System.Drawing.Size(77, 17)
        Me.lblBorrowerName.TabIndex = 19
        Me.lblBorrowerName.Text = "John Smith"
        '
        'lblLoanID
        '
        Me.lblLoanID.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoanID.Location = New System.Drawing.Point(146, 43)
        Me.lblLoanID.Name = "lblLoanID"
        Me.lblLoanID.Size = New System.Drawing.Size(55, 17)
        Me.lblLoanID.TabIndex = 16
        Me.lblLoanID.Text = "123856"
        '
        'lblApplicationID
        '
        Me.lblApplicationID.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApplicationID.Location = New System.Drawing.Point(146, 15)
        Me.lblApplicationID.Name = "lblApplicationID"
        Me.lblApplicationID.Size = New System.Drawing.Size(137, 17)
        Me.lblApplicationID.TabIndex = 14
        Me.lblApplicationID.Text = "BAC0000000003455"
        '
        'RadLabel3
        '
        Me.RadLabel3.Location = New System.Drawing.Point(15, 71)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(113, 17)
        Me.RadLabel3.TabIndex = 12
        Me.RadLabel3.Text = "Borrower's Name :"
        '
        'RadLabel2
        '
        Me.RadLabel2.Location = New System.Drawing.Point(15, 43)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(60, 17)
        Me.RadLabel2.TabIndex = 11
        Me.RadLabel2.Text = "Loan ID :"
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(15, 15)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(95, 17)
        Me.RadLabel1.TabIndex = 10
        Me.RadLabel1.Text = "Application ID :"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(148, 98)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(50, 13)
        Me.lblStatus.TabIndex = 22
        Me.lblStatus.Text = "Label1"
        '
        'frmImageConUpload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(678, 179)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblUploaded)
        Me.Controls.Add(Me.lblProcessed)
        Me.Controls.Add(Me.pgbUploaded)
        Me.Controls.Add(Me.pgbProcessed)
        Me.Controls.Add(Me.RadLabel4)
        Me.Controls.Add(Me.RadLabel5)
        Me.Controls.Add(Me.lblBorrowerName)
        Me.Controls.Add(Me.lblLoanID)
        Me.Controls.Add(Me.lblApplicationID)
        Me.Controls.Add(Me.RadLabel3)
        Me.Controls.Add(Me.RadLabel2)
        Me.Controls.Add(Me.RadLabel1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImageConUpload"
        Me.RootElement.ApplyShapeToControl = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GalleVik Image Conversion and Upload"
        CType(Me.lblUploaded, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblProcessed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pgbUploaded, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pgbProcessed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBorrowerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLoanID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblApplicationID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Private WithEvents lblUploaded As Telerik.WinControls.UI.RadLabel
    Private WithEvents lblProcessed As Telerik.WinControls.UI.RadLabel
    Private WithEvents pgbUploaded As Telerik.WinControls.UI.RadProgressBar
    Private WithEvents pgbProcessed As Telerik.WinControls.UI.RadProgressBar
    Private WithEvents RadLabel4 As Telerik.WinControls.UI.RadLabel
    Private WithEvents RadLabel5 As Telerik.WinControls.UI.RadLabel
    Private WithEvents lblBorrowerName As Telerik.WinControls.UI.RadLabel
    Private WithEvents lblLoanID As Telerik.WinControls.UI.RadLabel
    Private WithEvents lblApplicationID As Telerik.WinControls.UI.RadLabel
    Private WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Private WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Private WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCIDVerification
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.pnlReview = New System.Windows.Forms.Panel()
        Me.lblReviewed = New System.Windows.Forms.LinkLabel()
        Me.lblSeperator = New System.Windows.Forms.Label()
        Me.chkReview = New System.Windows.Forms.CheckBox()
        Me.pnlDocType = New System.Windows.Forms.Panel()
        Me.cmbSuperSeded = New System.Windows.Forms.ComboBox()
        Me.lblScanVerification = New System.Windows.Forms.Label()
        Me.llblRemoveSP = New System.Windows.Forms.LinkLabel()
        Me.lblSendForDataEntry = New System.Windows.Forms.Label()
        Me.lblCreateNew = New System.Windows.Forms.LinkLabel()
        Me.cmbDescription = New System.Windows.Forms.ComboBox()
        Me.cmbFormType = New System.Windows.Forms.ComboBox()
        Me.cmbDocType = New System.Windows.Forms.ComboBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lblFormType = New System.Windows.Forms.Label()
        Me.lblDocType = New System.Windows.Forms.Label()
        Me.pnlReview.SuspendLayout()
        Me.pnlDocType.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlReview
        '
        Me.pnlReview.Controls.Add(Me.lblReviewed)
        Me.pnlReview.Controls.Add(Me.lblSeperator)
        Me.pnlReview.Controls.Add(Me.chkReview)
        Me.pnlReview.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlReview.Location = New System.Drawing.Point(0, 0)
        Me.pnlReview.Name = "pnlReview"
        Me.pnlReview.Size = New System.Drawing.Size(85, 30)
        Me.pnlReview.TabIndex = 0
        '
        'lblReviewed
        '
        Me.lblReviewed.AutoSize = True
        Me.lblReviewed.Location = New System.Drawing.Point(26, 6)
        Me.lblReviewed.Name = "lblReviewed"
        Me.lblReviewed.Size = New System.Drawing.Size(55, 13)
        Me.lblReviewed.TabIndex = 11
        Me.lblReviewed.TabStop = True
        Me.lblReviewed.Text = "Reviewed"
        '
        'lblSeperator
        '
        Me.lblSeperator.BackColor = System.Drawing.SystemColors.Control
        Me.lblSeperator.Location = New System.Drawing.Point(81, 2)
        Me.lblSeperator.Name = "lblSeperator"
        Me.lblSeperator.Size = New System.Drawing.Size(4, 26)
        Me.lblSeperator.TabIndex = 1
        Me.lblSeperator.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkReview
        '
        Me.chkReview.AutoSize = True
        Me.chkReview.Location = New System.Drawing.Point(8, 5)
        Me.chkReview.Name = "chkReview"
        Me.chkReview.Size = New System.Drawing.Size(74, 17)
        Me.chkReview.TabIndex = 0
        Me.chkReview.Text = "Reviewed"
        Me.chkReview.UseVisualStyleBackColor = True
        '
        'pnlDocType
        '
        Me.pnlDocType.Controls.Add(Me.cmbSuperSeded)
        Me.pnlDocType.Controls.Add(Me.lblScanVerification)
        Me.pnlDocType.Controls.Add(Me.llblRemoveSP)
        Me.pnlDocType.Controls.Add(Me.lblSendForDataEntry)
        Me.pnlDocType.Controls.Add(Me.lblCreateNew)
        Me.pnlDocType.Controls.Add(Me.cmbDescription)
        Me.pnlDocType.Controls.Add(Me.cmbFormType)
        Me.pnlDocType.Controls.Add(Me.cmbDocType)
        Me.pnlDocType.Controls.Add(Me.lblDescription)
        Me.pnlDocType.Controls.Add(Me.lblFormType)
        Me.pnlDocType.Controls.Add(Me.lblDocType)
        Me.pnlDocType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDocType.Location = New System.Drawing.Point(85, 0)
        Me.pnlDocType.Name = "pnlDocType"
        Me.pnlDocType.Size = New System.Drawing.Size(1100, 30)
        Me.pnlDocType.TabIndex = 1
        '
        'cmbSuperSeded
        '
        Me.cmbSuperSeded.FormattingEnabled = True
        Me.cmbSuperSeded.Location = New System.Drawing.Point(762, 15)
        Me.cmbSuperSeded.Name = "cmbSuperSeded"
        Me.cmbSuperSeded.Size = New System.Drawing.Size(160, 21)
        Me.cmbSuperSeded.TabIndex = 10
        Me.cmbSuperSeded.Visible = False
        '
        'lblScanVerification
        '
        Me.lblScanVerification.AutoSize = True
        Me.lblScanVerification.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScanVerification.Location = New System.Drawing.Point(928, 7)
        Me.lblScanVerification.Name = "lblScanVerification"
        Me.lblScanVerification.Size = New System.Drawing.Size(71, 13)
        Me.lblScanVerification.TabIndex = 9
        Me.lblScanVerification.Text = "Verification"
        '
        'llblRemoveSP
        '
        Me.llblRemoveSP.ActiveLinkColor = System.Drawing.Color.Blue
        Me.llblRemoveSP.AutoSize = True
        Me.llblRemoveSP.Location = New System.Drawing.Point(762, 6)
        Me.llblRemoveSP.Name = "llblRemoveSP"
        Me.llblRemoveSP.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.llblRemoveSP.Size = New System.Drawing.Size(140, 13)
        Me.llblRemoveSP.TabIndex = 8
        Me.llblRemoveSP.TabStop = True
        Me.llblRemoveSP.Text = "Remove Superseded Stamp"
        Me.llblRemoveSP.Visible = False
        '
        'lblSendForDataEntry
        '
        Me.lblSendForDataEntry.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSendForDataEntry.Location = New System.Drawing.Point(606, 3)
        Me.lblSendForDataEntry.Name = "lblSendForDataEntry"
        Me.lblSendForDataEntry.Size = New System.Drawing.Size(150, 21)
        Me.lblSendForDataEntry.TabIndex = 7
        Me.lblSendForDataEntry.Tag = "Send for Data Entry"
        Me.lblSendForDataEntry.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCreateNew
        '
        Me.lblCreateNew.AutoSize = True
        Me.lblCreateNew.LinkVisited = True
        Me.lblCreateNew.Location = New System.Drawing.Point(1034, 6)
        Me.lblCreateNew.Name = "lblCreateNew"
        Me.lblCreateNew.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblCreateNew.Size = New System.Drawing.Size(51, 13)
        Me.lblCreateNew.TabIndex = 6
        Me.lblCreateNew.TabStop = True
        Me.lblCreateNew.Text = "Add New"
        Me.lblCreateNew.Visible = False
        '
        'cmbDescription
        '
        Me.cmbDescription.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbDescription.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbDescription.FormattingEnabled = True
        Me.cmbDescription.Location = New System.Drawing.Point(927, 3)
        Me.cmbDescription.Name = "cmbDescription"
        Me.cmbDescription.Size = New System.Drawing.Size(101, 21)
        Me.cmbDescription.TabIndex = 5
        Me.cmbDescription.Visible = False
        '
        'cmbFormType
        '
        Me.cmbFormType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbFormType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbFormType.FormattingEnabled = True
        Me.cmbFormType.Location = New System.Drawing.Point(64, 3)
        Me.cmbFormType.Name = "cmbFormType"
        Me.cmbFormType.Size = New System.Drawing.Size(319, 21)
        Me.cmbFormType.TabIndex = 4
        '
        'cmbDocType
        '
        Me.cmbDocType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbDocType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbDocType.FormattingEnabled = True
        Me.cmbDocType.Location = New System.Drawing.Point(87, 3)
        Me.cmbDocType.Name = "cmbDocType"
        Me.cmbDocType.Size = New System.Drawing.Size(125, 21)
        Me.cmbDocType.TabIndex = 3
        Me.cmbDocType.Visible = False
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Location = New System.Drawing.Point(861, 6)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(60, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Description"
        Me.lblDescription.Visible = False
        '
        'lblFormType
        '
        Me.lblFormType.AutoSize = True
        Me.lblFormType.Location = New System.Drawing.Point(5, 7)
        Me.lblFormType.Name = "lblFormType"
        Me.lblFormType.Size = New System.Drawing.Size(57, 13)
        Me.lblFormType.TabIndex = 1
        Me.lblFormType.Text = "Form Type"
        '
        'lblDocType
        '
        Me.lblDocType.AutoSize = True
        Me.lblDocType.Location = New System.Drawing.Point(2, 7)
        Me.lblDocType.Name = "lblDocType"
        Me.lblDocType.Size = New System.Drawing.Size(83, 13)
        Me.lblDocType.TabIndex = 0
        Me.lblDocType.Text = "Document Type"
        Me.lblDocType.Visible = False
        '
        'UCIDVerification
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlDocType)
        Me.Controls.Add(Me.pnlReview)
        Me.Name = "UCIDVerification"
        Me.Size = New System.Drawing.Size(1185, 30)
        Me.pnlReview.ResumeLayout(False)
        Me.pnlReview.PerformLayout()
        Me.pnlDocType.ResumeLayout(False)
        Me.pnlDocType.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlReview As System.Windows.Forms.Panel
    Friend WithEvents pnlDocType As System.Windows.Forms.Panel
    Friend WithEvents chkReview As System.Windows.Forms.CheckBox
    Friend WithEvents cmbDescription As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFormType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDocType As System.Windows.Forms.ComboBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblFormType As System.Windows.Forms.Label
    Friend WithEvents lblDocType As System.Windows.Forms.Label
    Friend WithEvents lblSeperator As System.Windows.Forms.Label
    Friend WithEvents lblCreateNew As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSendForDataEntry As System.Windows.Forms.Label
    Friend WithEvents llblRemoveSP As System.Windows.Forms.LinkLabel
    Friend WithEvents lblReviewed As System.Windows.Forms.LinkLabel
    Friend WithEvents lblScanVerification As System.Windows.Forms.Label
    Friend WithEvents cmbSuperSeded As System.Windows.Forms.ComboBox

End Class

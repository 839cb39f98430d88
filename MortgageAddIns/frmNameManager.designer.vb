<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNameManager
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
        Me.cmbOrientation = New Telerik.WinControls.UI.RadComboBox()
        Me.RadComboBoxItem1 = New Telerik.WinControls.UI.RadComboBoxItem()
        Me.RadComboBoxItem2 = New Telerik.WinControls.UI.RadComboBoxItem()
        Me.RadComboBoxItem3 = New Telerik.WinControls.UI.RadComboBoxItem()
        Me.RadComboBoxItem4 = New Telerik.WinControls.UI.RadComboBoxItem()
        Me.RadComboBoxItem5 = New Telerik.WinControls.UI.RadComboBoxItem()
        Me.RadLabel5 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel4 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.txtrange = New Telerik.WinControls.UI.RadTextBox()
        Me.txtComment = New Telerik.WinControls.UI.RadTextBox()
        Me.txtOffset = New Telerik.WinControls.UI.RadTextBox()
        Me.txtName = New Telerik.WinControls.UI.RadTextBox()
        Me.btnAddName = New Telerik.WinControls.UI.RadButton()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        CType(Me.cmbOrientation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtrange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAddName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbOrientation
        '
        Me.cmbOrientation.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadComboBoxItem1, Me.RadComboBoxItem2, Me.RadComboBoxItem3, Me.RadComboBoxItem4, Me.RadComboBoxItem5})
        Me.cmbOrientation.Location = New System.Drawing.Point(99, 192)
        Me.cmbOrientation.Name = "cmbOrientation"
        '
        '
        '
        Me.cmbOrientation.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren
        Me.cmbOrientation.Size = New System.Drawing.Size(145, 20)
        Me.cmbOrientation.TabIndex = 18
        Me.cmbOrientation.TabStop = False
        '
        'RadComboBoxItem1
        '
        Me.RadComboBoxItem1.Name = "RadComboBoxItem1"
        Me.RadComboBoxItem1.Text = "Vertical Array "
        '
        'RadComboBoxItem2
        '
        Me.RadComboBoxItem2.Name = "RadComboBoxItem2"
        Me.RadComboBoxItem2.Text = "Vertical Rows "
        '
        'RadComboBoxItem3
        '
        Me.RadComboBoxItem3.Name = "RadComboBoxItem3"
        Me.RadComboBoxItem3.Text = "Horizontal Array "
        '
        'RadComboBoxItem4
        '
        Me.RadComboBoxItem4.Name = "RadComboBoxItem4"
        Me.RadComboBoxItem4.Text = "Horizontal Column "
        '
        'RadComboBoxItem5
        '
        Me.RadComboBoxItem5.Name = "RadComboBoxItem5"
        Me.RadComboBoxItem5.Text = "Repeat Sheet "
        '
        'RadLabel5
        '
        Me.RadLabel5.Location = New System.Drawing.Point(20, 192)
        Me.RadLabel5.Name = "RadLabel5"
        Me.RadLabel5.Size = New System.Drawing.Size(62, 16)
        Me.RadLabel5.TabIndex = 17
        Me.RadLabel5.Text = "Orientation"
        '
        'RadLabel4
        '
        Me.RadLabel4.Location = New System.Drawing.Point(20, 161)
        Me.RadLabel4.Name = "RadLabel4"
        Me.RadLabel4.Size = New System.Drawing.Size(36, 16)
        Me.RadLabel4.TabIndex = 16
        Me.RadLabel4.Text = "Offset"
        '
        'RadLabel3
        '
        Me.RadLabel3.Location = New System.Drawing.Point(20, 58)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(55, 16)
        Me.RadLabel3.TabIndex = 14
        Me.RadLabel3.Text = "Comment"
        '
        'RadLabel2
        '
        Me.RadLabel2.Location = New System.Drawing.Point(20, 123)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(40, 16)
        Me.RadLabel2.TabIndex = 15
        Me.RadLabel2.Text = "Range"
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(24, 22)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(36, 16)
        Me.RadLabel1.TabIndex = 13
        Me.RadLabel1.Text = "Name"
        '
        'txtrange
        '
        Me.txtrange.Location = New System.Drawing.Point(99, 123)
        Me.txtrange.Name = "txtrange"
        Me.txtrange.Size = New System.Drawing.Size(145, 20)
        Me.txtrange.TabIndex = 10
        Me.txtrange.TabStop = False
        '
        'txtComment
        '
        Me.txtComment.Location = New System.Drawing.Point(99, 58)
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        '
        '
        '
        Me.txtComment.RootElement.StretchVertically = True
        Me.txtComment.Size = New System.Drawing.Size(145, 49)
        Me.txtComment.TabIndex = 11
        Me.txtComment.TabStop = False
        '
        'txtOffset
        '
        Me.txtOffset.Location = New System.Drawing.Point(99, 161)
        Me.txtOffset.Name = "txtOffset"
        Me.txtOffset.Size = New System.Drawing.Size(145, 20)
        Me.txtOffset.TabIndex = 12
        Me.txtOffset.TabStop = False
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(99, 22)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(145, 20)
        Me.txtName.TabIndex = 9
        Me.txtName.TabStop = False
        '
        'btnAddName
        '
        Me.btnAddName.Location = New System.Drawing.Point(81, 228)
        Me.btnAddName.Name = "btnAddName"
        Me.btnAddName.Size = New System.Drawing.Size(78, 21)
        Me.btnAddName.TabIndex = 8
        Me.btnAddName.Text = "Ok"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(165, 228)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(78, 21)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        '
        'frmNameManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 277)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.cmbOrientation)
        Me.Controls.Add(Me.RadLabel5)
        Me.Controls.Add(Me.RadLabel4)
        Me.Controls.Add(Me.RadLabel3)
        Me.Controls.Add(Me.RadLabel2)
        Me.Controls.Add(Me.RadLabel1)
        Me.Controls.Add(Me.txtrange)
        Me.Controls.Add(Me.txtComment)
        Me.Controls.Add(Me.txtOffset)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.btnAddName)
        Me.Name = "frmNameManager"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Name Manager"
        CType(Me.cmbOrientation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtrange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAddName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbOrientation As Telerik.WinControls.UI.RadComboBox
    Friend WithEvents RadLabel5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtrange As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtComment As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtOffset As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents btnAddName As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadComboBoxItem1 As Telerik.WinControls.UI.RadComboBoxItem
    Friend WithEvents RadComboBoxItem2 As Telerik.WinControls.UI.RadComboBoxItem
    Friend WithEvents RadComboBoxItem3 As Telerik.WinControls.UI.RadComboBoxItem
    Friend WithEvents RadComboBoxItem4 As Telerik.WinControls.UI.RadComboBoxItem
    Friend WithEvents RadComboBoxItem5 As Telerik.WinControls.UI.RadComboBoxItem
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRepeatableGroup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRepeatableGroup))
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.cmbOrientation = New Telerik.WinControls.UI.RadComboBox()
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
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDataRange = New System.Windows.Forms.TextBox()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.btnCancel.Location = New System.Drawing.Point(146, 184)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(62, 21)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        '
        'cmbOrientation
        '
        Me.cmbOrientation.DisplayMember = """OrientationName"""
        Me.cmbOrientation.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cmbOrientation.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.cmbOrientation.Location = New System.Drawing.Point(82, 155)
        Me.cmbOrientation.Name = "cmbOrientation"
        '
        '
        '
        Me.cmbOrientation.RootElement.AutoSizeMode = CType((((Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren Or Telerik.WinControls.RadAutoSizeMode.FitToAvailableSize) _
                    Or Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren) _
                    Or Telerik.WinControls.RadAutoSizeMode.FitToAvailableSize), Telerik.WinControls.RadAutoSizeMode)
        Me.cmbOrientation.Size = New System.Drawing.Size(152, 21)
        Me.cmbOrientation.TabIndex = 4
        Me.cmbOrientation.TabStop = False
        Me.cmbOrientation.ValueMember = """OrientationShName"""
        '
        'RadLabel5
        '
        Me.RadLabel5.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.RadLabel5.Location = New System.Drawing.Point(3, 159)
        Me.RadLabel5.Name = "RadLabel5"
        Me.RadLabel5.Size = New System.Drawing.Size(76, 18)
        Me.RadLabel5.TabIndex = 29
        Me.RadLabel5.Text = "Orientation"
        '
        'RadLabel4
        '
        Me.RadLabel4.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.RadLabel4.Location = New System.Drawing.Point(3, 129)
        Me.RadLabel4.Name = "RadLabel4"
        Me.RadLabel4.Size = New System.Drawing.Size(44, 18)
        Me.RadLabel4.TabIndex = 28
        Me.RadLabel4.Text = "Offset"
        '
        'RadLabel3
        '
        Me.RadLabel3.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.RadLabel3.Location = New System.Drawing.Point(3, 48)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(67, 18)
        Me.RadLabel3.TabIndex = 26
        Me.RadLabel3.Text = "Comment"
        '
        'RadLabel2
        '
        Me.RadLabel2.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.RadLabel2.Location = New System.Drawing.Point(3, 103)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(45, 18)
        Me.RadLabel2.TabIndex = 27
        Me.RadLabel2.Text = "Range"
        '
        'RadLabel1
        '
        Me.RadLabel1.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.RadLabel1.Location = New System.Drawing.Point(7, 22)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(43, 18)
        Me.RadLabel1.TabIndex = 25
        Me.RadLabel1.Text = "Name"
        '
        'txtrange
        '
        Me.txtrange.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtrange.Location = New System.Drawing.Point(82, 103)
        Me.txtrange.Name = "txtrange"
        Me.txtrange.Size = New System.Drawing.Size(152, 21)
        Me.txtrange.TabIndex = 2
        Me.txtrange.TabStop = False
        '
        'txtComment
        '
        Me.txtComment.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtComment.Location = New System.Drawing.Point(82, 48)
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.RootElement.StretchVertically = True
        Me.txtComment.Size = New System.Drawing.Size(152, 49)
        Me.txtComment.TabIndex = 1
        Me.txtComment.TabStop = False
        '
        'txtOffset
        '
        Me.txtOffset.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtOffset.Location = New System.Drawing.Point(82, 129)
        Me.txtOffset.Name = "txtOffset"
        Me.txtOffset.Size = New System.Drawing.Size(152, 21)
        Me.txtOffset.TabIndex = 3
        Me.txtOffset.TabStop = False
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.Location = New System.Drawing.Point(82, 22)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(152, 21)
        Me.txtName.TabIndex = 0
        Me.txtName.TabStop = False
        '
        'btnAddName
        '
        Me.btnAddName.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.btnAddName.Location = New System.Drawing.Point(87, 184)
        Me.btnAddName.Name = "btnAddName"
        Me.btnAddName.Size = New System.Drawing.Size(53, 21)
        Me.btnAddName.TabIndex = 5
        Me.btnAddName.Text = "OK"
        '
        'btnSearch
        '
        Me.btnSearch.Image = Global.MortgageAddIns.My.Resources.Resources.Question1
        Me.btnSearch.Location = New System.Drawing.Point(267, 0)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(25, 25)
        Me.btnSearch.TabIndex = 34
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 183)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 14)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Data Range"
        Me.Label1.Visible = False
        '
        'txtDataRange
        '
        Me.txtDataRange.Location = New System.Drawing.Point(83, 181)
        Me.txtDataRange.Name = "txtDataRange"
        Me.txtDataRange.Size = New System.Drawing.Size(151, 20)
        Me.txtDataRange.TabIndex = 36
        Me.txtDataRange.Visible = False
        '
        'frmRepeatableGroup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(291, 215)
        Me.Controls.Add(Me.txtDataRange)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSearch)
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
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRepeatableGroup"
        Me.RootElement.ApplyShapeToControl = True
        Me.RootElement.UseDefaultDisabledPaint = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Group Manager"
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Private WithEvents btnCancel As Telerik.WinControls.UI.RadButton
    Private WithEvents cmbOrientation As Telerik.WinControls.UI.RadComboBox
    Private WithEvents RadLabel5 As Telerik.WinControls.UI.RadLabel
    Private WithEvents RadLabel4 As Telerik.WinControls.UI.RadLabel
    Private WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Private WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Private WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Private WithEvents txtrange As Telerik.WinControls.UI.RadTextBox
    Private WithEvents txtComment As Telerik.WinControls.UI.RadTextBox
    Private WithEvents txtOffset As Telerik.WinControls.UI.RadTextBox
    Private WithEvents txtName As Telerik.WinControls.UI.RadTextBox
    Private WithEvents btnAddName As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDataRange As System.Windows.Forms.TextBox

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucAddFIelds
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
        Me.txtSearch = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.RadTabStrip1 = New Telerik.WinControls.UI.RadTabStrip()
        Me.TabItem1 = New Telerik.WinControls.UI.TabItem()
        Me.btnSearchField = New Telerik.WinControls.UI.RadButton()
        Me.rtvFormFields = New Telerik.WinControls.UI.RadTreeView()
        Me.TabItem2 = New Telerik.WinControls.UI.TabItem()
        Me.RadLabel6 = New Telerik.WinControls.UI.RadLabel()
        Me.lstRepeatableGroups = New Telerik.WinControls.UI.RadListBox()
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.lblOrientation = New Telerik.WinControls.UI.RadLabel()
        Me.lblOffset = New Telerik.WinControls.UI.RadLabel()
        Me.lblRange = New Telerik.WinControls.UI.RadLabel()
        Me.lblName = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel5 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel4 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.btnEdit = New Telerik.WinControls.UI.RadButton()
        Me.btn_Delete = New Telerik.WinControls.UI.RadButton()
        Me.btnAdd = New Telerik.WinControls.UI.RadButton()
        Me.btn_Custom = New Telerik.WinControls.UI.RadButton()
        Me.btnSpecifiedRange = New Telerik.WinControls.UI.RadButton()
        Me.btnSelectedRange = New Telerik.WinControls.UI.RadButton()
        Me.RadButton1 = New Telerik.WinControls.UI.RadButton()
        Me.RadButton2 = New Telerik.WinControls.UI.RadButton()
        Me.btnShowData = New Telerik.WinControls.UI.RadButton()
        CType(Me.txtSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadTabStrip1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadTabStrip1.SuspendLayout()
        Me.TabItem1.ContentPanel.SuspendLayout()
        CType(Me.btnSearchField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtvFormFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabItem2.ContentPanel.SuspendLayout()
        CType(Me.RadLabel6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstRepeatableGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.lblOrientation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btn_Delete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btn_Custom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSpecifiedRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSelectedRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadButton1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadButton2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnShowData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtSearch
        '
        Me.txtSearch.Location = New System.Drawing.Point(135, 6)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(172, 20)
        Me.txtSearch.TabIndex = 4
        Me.txtSearch.TabStop = False
        Me.txtSearch.Text = "Search"
        '
        'RadLabel2
        '
        Me.RadLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel2.Location = New System.Drawing.Point(3, 13)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(164, 16)
        Me.RadLabel2.TabIndex = 3
        Me.RadLabel2.Text = "Field Designer and Definitions"
        '
        'RadTabStrip1
        '
        Me.RadTabStrip1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.RadTabStrip1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.RadTabStrip1.Controls.Add(Me.TabItem1.ContentPanel)
        Me.RadTabStrip1.Controls.Add(Me.TabItem2.ContentPanel)
        Me.RadTabStrip1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.TabItem1, Me.TabItem2})
        Me.RadTabStrip1.Location = New System.Drawing.Point(6, 46)
        Me.RadTabStrip1.Name = "RadTabStrip1"
        Me.RadTabStrip1.ScrollOffsetStep = 5
        Me.RadTabStrip1.Size = New System.Drawing.Size(322, 496)
        Me.RadTabStrip1.TabIndex = 5
        Me.RadTabStrip1.TabScrollButtonsPosition = Telerik.WinControls.UI.TabScrollButtonsPosition.LeftBottom
        Me.RadTabStrip1.Text = "RadTabStrip1"
        '
        'TabItem1
        '
        Me.TabItem1.Alignment = System.Drawing.ContentAlignment.BottomLeft
        '
        'TabItem1.ContentPanel
        '
        Me.TabItem1.ContentPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.TabItem1.ContentPanel.CausesValidation = True
        Me.TabItem1.ContentPanel.Controls.Add(Me.btnSearchField)
        Me.TabItem1.ContentPanel.Controls.Add(Me.txtSearch)
        Me.TabItem1.ContentPanel.Controls.Add(Me.rtvFormFields)
        Me.TabItem1.ContentPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabItem1.ContentPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TabItem1.ContentPanel.Location = New System.Drawing.Point(1, 29)
        Me.TabItem1.ContentPanel.Size = New System.Drawing.Size(320, 466)
        Me.TabItem1.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.TabItem1.Name = "TabItem1"
        Me.TabItem1.StretchHorizontally = False
        Me.TabItem1.Text = "Form and Fields"
        '
        'btnSearchField
        '
        Me.btnSearchField.Location = New System.Drawing.Point(12, 6)
        Me.btnSearchField.Name = "btnSearchField"
        Me.btnSearchField.Size = New System.Drawing.Size(95, 24)
        Me.btnSearchField.TabIndex = 1
        Me.btnSearchField.Text = "Search"
        '
        'rtvFormFields
        '
        Me.rtvFormFields.AllowAddNewInContextMenu = True
        Me.rtvFormFields.AllowDragDrop = True
        Me.rtvFormFields.AllowDragDropBetweenTreeViews = False
        Me.rtvFormFields.AllowDrop = True
        Me.rtvFormFields.AllowMultiselect = True
        Me.rtvFormFields.AllowPlusMinusAnimation = True
        Me.rtvFormFields.BackColor = System.Drawing.SystemColors.Window
        Me.rtvFormFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.rtvFormFields.Font = New System.Drawing.Font("Tahoma", 8.6!)
        Me.rtvFormFields.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rtvFormFields.Location = New System.Drawing.Point(12, 36)
        Me.rtvFormFields.Name = "rtvFormFields"
        Me.rtvFormFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rtvFormFields.Size = New System.Drawing.Size(295, 416)
        Me.rtvFormFields.TabIndex = 0
        Me.rtvFormFields.Text = "rtvForms"
        '
        'TabItem2
        '
        Me.TabItem2.Alignment = System.Drawing.ContentAlignment.BottomLeft
        '
        'TabItem2.ContentPanel
        '
        Me.TabItem2.ContentPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.TabItem2.ContentPanel.CausesValidation = True
        Me.TabItem2.ContentPanel.Controls.Add(Me.RadLabel6)
        Me.TabItem2.ContentPanel.Controls.Add(Me.lstRepeatableGroups)
        Me.TabItem2.ContentPanel.Controls.Add(Me.RadGroupBox1)
        Me.TabItem2.ContentPanel.Controls.Add(Me.btnEdit)
        Me.TabItem2.ContentPanel.Controls.Add(Me.btn_Delete)
        Me.TabItem2.ContentPanel.Controls.Add(Me.btnAdd)
        Me.TabItem2.ContentPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabItem2.ContentPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TabItem2.ContentPanel.Location = New System.Drawing.Point(1, 29)
        Me.TabItem2.ContentPanel.Size = New System.Drawing.Size(320, 466)
        Me.TabItem2.IsSelected = True
        Me.TabItem2.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.TabItem2.Name = "TabItem2"
        Me.TabItem2.StretchHorizontally = False
        Me.TabItem2.Text = "Repeatable Groups"
        '
        'RadLabel6
        '
        Me.RadLabel6.Location = New System.Drawing.Point(109, 54)
        Me.RadLabel6.Name = "RadLabel6"
        Me.RadLabel6.Size = New System.Drawing.Size(138, 16)
        Me.RadLabel6.TabIndex = 5
        Me.RadLabel6.Text = "List of Repeatable Groups"
        '
        'lstRepeatableGroups
        '
        Me.lstRepeatableGroups.Location = New System.Drawing.Point(2, 76)
        Me.lstRepeatableGroups.Name = "lstRepeatableGroups"
        Me.lstRepeatableGroups.Size = New System.Drawing.Size(316, 138)
        Me.lstRepeatableGroups.TabIndex = 4
        '
        'RadGroupBox1
        '
        Me.RadGroupBox1.Controls.Add(Me.lblOrientation)
        Me.RadGroupBox1.Controls.Add(Me.lblOffset)
        Me.RadGroupBox1.Controls.Add(Me.lblRange)
        Me.RadGroupBox1.Controls.Add(Me.lblName)
        Me.RadGroupBox1.Controls.Add(Me.RadLabel5)
        Me.RadGroupBox1.Controls.Add(Me.RadLabel4)
        Me.RadGroupBox1.Controls.Add(Me.RadLabel3)
        Me.RadGroupBox1.Controls.Add(Me.RadLabel1)
        Me.RadGroupBox1.FooterImageIndex = -1
        Me.RadGroupBox1.FooterImageKey = ""
        Me.RadGroupBox1.HeaderAlignment = Telerik.WinControls.UI.HeaderAlignment.Center
        Me.RadGroupBox1.HeaderImageIndex = -1
        Me.RadGroupBox1.HeaderImageKey = ""
        Me.RadGroupBox1.HeaderMargin = New System.Windows.Forms.Padding(0)
        Me.RadGroupBox1.HeaderText = "Details"
        Me.RadGroupBox1.HeaderTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadGroupBox1.Location = New System.Drawing.Point(2, 220)
        Me.RadGroupBox1.Name = "RadGroupBox1"
        Me.RadGroupBox1.Padding = New System.Windows.Forms.Padding(10, 20, 10, 10)
        Me.RadGroupBox1.RootElement.Padding = New System.Windows.Forms.Padding(10, 20, 10, 10)
        Me.RadGroupBox1.Size = New System.Drawing.Size(316, 244)
        Me.RadGroupBox1.TabIndex = 3
        Me.RadGroupBox1.Text = "Details"
        '
        'lblOrientation
        '
        Me.lblOrientation.Location = New System.Drawing.Point(139, 100)
        Me.lblOrientation.Name = "lblOrientation"
        Me.lblOrientation.Size = New System.Drawing.Size(73, 16)
        Me.lblOrientation.TabIndex = 5
        Me.lblOrientation.Text = "lblOrientation"
        '
        'lblOffset
        '
        Me.lblOffset.Location = New System.Drawing.Point(139, 136)
        Me.lblOffset.Name = "lblOffset"
        Me.lblOffset.Size = New System.Drawing.Size(48, 16)
        Me.lblOffset.TabIndex = 5
        Me.lblOffset.Text = "lblOffset"
        '
        'lblRange
        '
        Me.lblRange.Location = New System.Drawing.Point(139, 66)
        Me.lblRange.Name = "lblRange"
        Me.lblRange.Size = New System.Drawing.Size(51, 16)
        Me.lblRange.TabIndex = 4
        Me.lblRange.Text = "lblRange"
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(139, 34)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(48, 16)
        Me.lblName.TabIndex = 3
        Me.lblName.Text = "lblName"
        '
        'RadLabel5
        '
        Me.RadLabel5.Location = New System.Drawing.Point(13, 136)
        Me.RadLabel5.Name = "RadLabel5"
        Me.RadLabel5.Size = New System.Drawing.Size(36, 16)
        Me.RadLabel5.TabIndex = 2
        Me.RadLabel5.Text = "Offset"
        '
        'RadLabel4
        '
        Me.RadLabel4.Location = New System.Drawing.Point(13, 100)
        Me.RadLabel4.Name = "RadLabel4"
        Me.RadLabel4.Size = New System.Drawing.Size(62, 16)
        Me.RadLabel4.TabIndex = 1
        Me.RadLabel4.Text = "Orientation"
        '
        'RadLabel3
        '
        Me.RadLabel3.Location = New System.Drawing.Point(13, 66)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(40, 16)
        Me.RadLabel3.TabIndex = 1
        Me.RadLabel3.Text = "Range"
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(13, 34)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(36, 16)
        Me.RadLabel1.TabIndex = 0
        Me.RadLabel1.Text = "Name"
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(173, 13)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(71, 24)
        Me.btnEdit.TabIndex = 1
        Me.btnEdit.Text = "Edit"
        '
        'btn_Delete
        '
        Me.btn_Delete.Location = New System.Drawing.Point(247, 13)
        Me.btn_Delete.Name = "btn_Delete"
        Me.btn_Delete.Size = New System.Drawing.Size(71, 24)
        Me.btn_Delete.TabIndex = 1
        Me.btn_Delete.Text = "Delete"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(96, 13)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(71, 24)
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.Text = "Add"
        '
        'btn_Custom
        '
        Me.btn_Custom.Location = New System.Drawing.Point(126, 549)
        Me.btn_Custom.Name = "btn_Custom"
        Me.btn_Custom.Size = New System.Drawing.Size(130, 24)
        Me.btn_Custom.TabIndex = 6
        Me.btn_Custom.Text = "Show Custom Property"
        '
        'btnSpecifiedRange
        '
        Me.btnSpecifiedRange.Location = New System.Drawing.Point(108, 609)
        Me.btnSpecifiedRange.Name = "btnSpecifiedRange"
        Me.btnSpecifiedRange.Size = New System.Drawing.Size(148, 24)
        Me.btnSpecifiedRange.TabIndex = 8
        Me.btnSpecifiedRange.Text = "Click to Specified Range"
        '
        'btnSelectedRange
        '
        Me.btnSelectedRange.Location = New System.Drawing.Point(108, 579)
        Me.btnSelectedRange.Name = "btnSelectedRange"
        Me.btnSelectedRange.Size = New System.Drawing.Size(148, 24)
        Me.btnSelectedRange.TabIndex = 7
        Me.btnSelectedRange.Text = "Click to Select Range"
        '
        'RadButton1
        '
        Me.RadButton1.Location = New System.Drawing.Point(108, 648)
        Me.RadButton1.Name = "RadButton1"
        Me.RadButton1.Size = New System.Drawing.Size(179, 24)
        Me.RadButton1.TabIndex = 9
        Me.RadButton1.Text = "Click to Check Selected  Address"
        '
        'RadButton2
        '
        Me.RadButton2.Location = New System.Drawing.Point(63, 687)
        Me.RadButton2.Name = "RadButton2"
        Me.RadButton2.Size = New System.Drawing.Size(179, 24)
        Me.RadButton2.TabIndex = 10
        Me.RadButton2.Text = "Go To Name"
        '
        'btnShowData
        '
        Me.btnShowData.Location = New System.Drawing.Point(9, 552)
        Me.btnShowData.Name = "btnShowData"
        Me.btnShowData.Size = New System.Drawing.Size(75, 32)
        Me.btnShowData.TabIndex = 11
        Me.btnShowData.Text = "Show data"
        '
        'ucAddFIelds
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnShowData)
        Me.Controls.Add(Me.RadButton2)
        Me.Controls.Add(Me.RadButton1)
        Me.Controls.Add(Me.btnSpecifiedRange)
        Me.Controls.Add(Me.btnSelectedRange)
        Me.Controls.Add(Me.btn_Custom)
        Me.Controls.Add(Me.RadTabStrip1)
        Me.Controls.Add(Me.RadLabel2)
        Me.Name = "ucAddFIelds"
        Me.Size = New System.Drawing.Size(325, 801)
        CType(Me.txtSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadTabStrip1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadTabStrip1.ResumeLayout(False)
        Me.TabItem1.ContentPanel.ResumeLayout(False)
        Me.TabItem1.ContentPanel.PerformLayout()
        CType(Me.btnSearchField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtvFormFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabItem2.ContentPanel.ResumeLayout(False)
        Me.TabItem2.ContentPanel.PerformLayout()
        CType(Me.RadLabel6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstRepeatableGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        Me.RadGroupBox1.PerformLayout()
        CType(Me.lblOrientation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btn_Delete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btn_Custom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSpecifiedRange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSelectedRange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadButton1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadButton2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnShowData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtSearch As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadTabStrip1 As Telerik.WinControls.UI.RadTabStrip
    Friend WithEvents TabItem1 As Telerik.WinControls.UI.TabItem
    Friend WithEvents btnSearchField As Telerik.WinControls.UI.RadButton
    Friend WithEvents TabItem2 As Telerik.WinControls.UI.TabItem
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnEdit As Telerik.WinControls.UI.RadButton
    Friend WithEvents btn_Delete As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnAdd As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadLabel5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents rtvFormFields As Telerik.WinControls.UI.RadTreeView
    Friend WithEvents btn_Custom As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnSpecifiedRange As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnSelectedRange As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadButton1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadButton2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadLabel6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lstRepeatableGroups As Telerik.WinControls.UI.RadListBox
    Friend WithEvents btnShowData As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblOrientation As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblOffset As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblRange As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblName As Telerik.WinControls.UI.RadLabel

End Class

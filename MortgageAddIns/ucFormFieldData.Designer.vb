<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucFormFieldData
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucFormFieldData))
        Me.RadTabStrip1 = New Telerik.WinControls.UI.RadTabStrip()
        Me.TabItem1 = New Telerik.WinControls.UI.TabItem()
        Me.lblLoading = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox3 = New System.Windows.Forms.Panel()
        Me.lstSearchFormField = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.Panel()
        Me.OptTaxyear = New System.Windows.Forms.ComboBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.RadLabel10 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel7 = New Telerik.WinControls.UI.RadLabel()
        Me.TabItem2 = New Telerik.WinControls.UI.TabItem()
        Me.GrMiddle = New System.Windows.Forms.Panel()
        Me.lstRepeatableGroup = New System.Windows.Forms.ListBox()
        Me.RadLabel8 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel6 = New Telerik.WinControls.UI.RadLabel()
        Me.btnEdit = New Telerik.WinControls.UI.RadButton()
        Me.btn_Delete = New Telerik.WinControls.UI.RadButton()
        Me.btnAdd = New Telerik.WinControls.UI.RadButton()
        Me.GrTop = New System.Windows.Forms.Panel()
        Me.Grbtm = New System.Windows.Forms.Panel()
        Me.RadLabel9 = New Telerik.WinControls.UI.RadLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel4 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel5 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.lblGrOrientation = New Telerik.WinControls.UI.RadLabel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblGrRange = New Telerik.WinControls.UI.RadLabel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lblGrOffset = New Telerik.WinControls.UI.RadLabel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblGrComments = New Telerik.WinControls.UI.RadLabel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblGrName = New Telerik.WinControls.UI.RadLabel()
        Me.txtSearch = New Telerik.WinControls.UI.RadTextBox()
        Me.rtvFormFields = New MortgageAddIns.LBTreeView()
        Me.txtSearch1 = New MortgageAddIns.AutoCompleteTextbox()
        CType(Me.RadTabStrip1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabItem1.ContentPanel.SuspendLayout()
        Me.TabItem2.ContentPanel.SuspendLayout()
        Me.TabItem1.ContentPanel.SuspendLayout()
        CType(Me.lblLoading, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.RadLabel10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabItem2.ContentPanel.SuspendLayout()
        Me.GrMiddle.SuspendLayout()
        CType(Me.RadLabel8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btn_Delete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Grbtm.SuspendLayout()
        CType(Me.RadLabel9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        CType(Me.lblGrOrientation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.lblGrRange, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.lblGrOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.lblGrComments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.lblGrName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rtvFormFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadTabStrip1
        '
        Me.RadTabStrip1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.RadTabStrip1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.RadTabStrip1.Controls.Add(Me.TabItem1.ContentPanel)
        Me.RadTabStrip1.Controls.Add(Me.TabItem2.ContentPanel)
        Me.RadTabStrip1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadTabStrip1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadTabStrip1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.TabItem1, Me.TabItem2})
        Me.RadTabStrip1.Location = New System.Drawing.Point(0, 0)
        Me.RadTabStrip1.Name = "RadTabStrip1"
        Me.RadTabStrip1.ScrollOffsetStep = 5
        Me.RadTabStrip1.Size = New System.Drawing.Size(444, 660)
        Me.RadTabStrip1.TabIndex = 13
        Me.RadTabStrip1.TabScrollButtonsPosition = Telerik.WinControls.UI.TabScrollButtonsPosition.RightBottom
        Me.RadTabStrip1.Text = "RadTabStrip1"
        '
        'TabItem1
        '
        Me.TabItem1.AccessibleDescription = "Forms and Fields"
        Me.TabItem1.AccessibleName = "Forms and Fields"
        Me.TabItem1.Alignment = System.Drawing.ContentAlignment.BottomLeft
        Me.TabItem1.ContentPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabItem1.ContentPanel.CausesValidation = True
        Me.TabItem1.ContentPanel.Controls.Add(Me.lblLoading)
        Me.TabItem1.ContentPanel.Controls.Add(Me.GroupBox3)
        Me.TabItem1.ContentPanel.Controls.Add(Me.GroupBox1)
        Me.TabItem1.ContentPanel.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabItem1.ContentPanel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.TabItem1.ContentPanel.Location = New System.Drawing.Point(1, 23)
        Me.TabItem1.ContentPanel.Size = New System.Drawing.Size(442, 636)
        Me.TabItem1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabItem1.IsSelected = True
        Me.TabItem1.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.TabItem1.Name = "TabItem1"
        Me.TabItem1.StretchHorizontally = False
        Me.TabItem1.Text = "Forms and Fields"
        Me.TabItem1.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'lblLoading
        '
        Me.lblLoading.Location = New System.Drawing.Point(57, 107)
        Me.lblLoading.Name = "lblLoading"
        Me.lblLoading.Size = New System.Drawing.Size(92, 18)
        Me.lblLoading.TabIndex = 14
        Me.lblLoading.Text = "Loading ......"
        Me.lblLoading.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox3.Controls.Add(Me.rtvFormFields)
        Me.GroupBox3.Controls.Add(Me.lstSearchFormField)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(0, 68)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(442, 568)
        Me.GroupBox3.TabIndex = 1
        '
        'lstSearchFormField
        '
        Me.lstSearchFormField.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lstSearchFormField.FormattingEnabled = True
        Me.lstSearchFormField.ItemHeight = 16
        Me.lstSearchFormField.Location = New System.Drawing.Point(8, 0)
        Me.lstSearchFormField.Name = "lstSearchFormField"
        Me.lstSearchFormField.Size = New System.Drawing.Size(269, 244)
        Me.lstSearchFormField.TabIndex = 13
        Me.lstSearchFormField.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtSearch1)
        Me.GroupBox1.Controls.Add(Me.OptTaxyear)
        Me.GroupBox1.Controls.Add(Me.btnSearch)
        Me.GroupBox1.Controls.Add(Me.RadLabel10)
        Me.GroupBox1.Controls.Add(Me.RadLabel7)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(442, 68)
        Me.GroupBox1.TabIndex = 0
        '
        'OptTaxyear
        '
        Me.OptTaxyear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OptTaxyear.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptTaxyear.FormattingEnabled = True
        Me.OptTaxyear.Location = New System.Drawing.Point(167, 13)
        Me.OptTaxyear.Name = "OptTaxyear"
        Me.OptTaxyear.Size = New System.Drawing.Size(121, 22)
        Me.OptTaxyear.TabIndex = 20
        '
        'btnSearch
        '
        Me.btnSearch.Image = CType(resources.GetObject("btnSearch.Image"), System.Drawing.Image)
        Me.btnSearch.Location = New System.Drawing.Point(392, 39)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(28, 23)
        Me.btnSearch.TabIndex = 23
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'RadLabel10
        '
        Me.RadLabel10.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.RadLabel10.Location = New System.Drawing.Point(8, 14)
        Me.RadLabel10.Name = "RadLabel10"
        Me.RadLabel10.Size = New System.Drawing.Size(56, 18)
        Me.RadLabel10.TabIndex = 20
        Me.RadLabel10.Text = "Current TaxYear"
        '
        'RadLabel7
        '
        Me.RadLabel7.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.RadLabel7.Location = New System.Drawing.Point(8, 41)
        Me.RadLabel7.Name = "RadLabel7"
        Me.RadLabel7.Size = New System.Drawing.Size(162, 18)
        Me.RadLabel7.TabIndex = 16
        Me.RadLabel7.Text = "Search for a  form/field :"
        '
        'TabItem2
        '
        Me.TabItem2.AccessibleDescription = "Repeatable Groups"
        Me.TabItem2.AccessibleName = "Repeatable Groups"
        Me.TabItem2.Alignment = System.Drawing.ContentAlignment.BottomLeft
        Me.TabItem2.ContentPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabItem2.ContentPanel.CausesValidation = True
        Me.TabItem2.ContentPanel.Controls.Add(Me.GrMiddle)
        Me.TabItem2.ContentPanel.Controls.Add(Me.RadLabel8)
        Me.TabItem2.ContentPanel.Controls.Add(Me.RadLabel6)
        Me.TabItem2.ContentPanel.Controls.Add(Me.btnEdit)
        Me.TabItem2.ContentPanel.Controls.Add(Me.btn_Delete)
        Me.TabItem2.ContentPanel.Controls.Add(Me.btnAdd)
        Me.TabItem2.ContentPanel.Controls.Add(Me.GrTop)
        Me.TabItem2.ContentPanel.Controls.Add(Me.Grbtm)
        Me.TabItem2.ContentPanel.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabItem2.ContentPanel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.TabItem2.ContentPanel.Location = New System.Drawing.Point(1, 23)
        Me.TabItem2.ContentPanel.Size = New System.Drawing.Size(442, 636)
        Me.TabItem2.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.TabItem2.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.TabItem2.Name = "TabItem2"
        Me.TabItem2.StretchHorizontally = False
        Me.TabItem2.Text = "Repeatable Groups"
        Me.TabItem2.Visibility = Telerik.WinControls.ElementVisibility.Visible
        '
        'GrMiddle
        '
        Me.GrMiddle.Controls.Add(Me.lstRepeatableGroup)
        Me.GrMiddle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GrMiddle.Location = New System.Drawing.Point(0, 84)
        Me.GrMiddle.Name = "GrMiddle"
        Me.GrMiddle.Size = New System.Drawing.Size(442, 394)
        Me.GrMiddle.TabIndex = 29
        '
        'lstRepeatableGroup
        '
        Me.lstRepeatableGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstRepeatableGroup.FormattingEnabled = True
        Me.lstRepeatableGroup.ItemHeight = 14
        Me.lstRepeatableGroup.Location = New System.Drawing.Point(0, 0)
        Me.lstRepeatableGroup.Name = "lstRepeatableGroup"
        Me.lstRepeatableGroup.Size = New System.Drawing.Size(442, 394)
        Me.lstRepeatableGroup.TabIndex = 30
        '
        'RadLabel8
        '
        Me.RadLabel8.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel8.Location = New System.Drawing.Point(3, 54)
        Me.RadLabel8.Name = "RadLabel8"
        Me.RadLabel8.Size = New System.Drawing.Size(195, 18)
        Me.RadLabel8.TabIndex = 16
        Me.RadLabel8.Text = "List of Repeatable Groups :"
        '
        'RadLabel6
        '
        Me.RadLabel6.Location = New System.Drawing.Point(109, 54)
        Me.RadLabel6.Name = "RadLabel6"
        Me.RadLabel6.Size = New System.Drawing.Size(2, 2)
        Me.RadLabel6.TabIndex = 5
        '
        'btnEdit
        '
        Me.btnEdit.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.btnEdit.Location = New System.Drawing.Point(84, 14)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(71, 24)
        Me.btnEdit.TabIndex = 1
        Me.btnEdit.Text = "Edit"
        '
        'btn_Delete
        '
        Me.btn_Delete.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.btn_Delete.Location = New System.Drawing.Point(158, 14)
        Me.btn_Delete.Name = "btn_Delete"
        Me.btn_Delete.Size = New System.Drawing.Size(71, 24)
        Me.btn_Delete.TabIndex = 1
        Me.btn_Delete.Text = "Delete"
        '
        'btnAdd
        '
        Me.btnAdd.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.btnAdd.Location = New System.Drawing.Point(7, 14)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(71, 24)
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.Text = "Add"
        '
        'GrTop
        '
        Me.GrTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GrTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.GrTop.Location = New System.Drawing.Point(0, 0)
        Me.GrTop.Name = "GrTop"
        Me.GrTop.Size = New System.Drawing.Size(442, 84)
        Me.GrTop.TabIndex = 28
        '
        'Grbtm
        '
        Me.Grbtm.Controls.Add(Me.RadLabel9)
        Me.Grbtm.Controls.Add(Me.Panel1)
        Me.Grbtm.Controls.Add(Me.Panel6)
        Me.Grbtm.Controls.Add(Me.Panel4)
        Me.Grbtm.Controls.Add(Me.Panel5)
        Me.Grbtm.Controls.Add(Me.Panel3)
        Me.Grbtm.Controls.Add(Me.Panel2)
        Me.Grbtm.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Grbtm.Location = New System.Drawing.Point(0, 478)
        Me.Grbtm.Name = "Grbtm"
        Me.Grbtm.Size = New System.Drawing.Size(442, 158)
        Me.Grbtm.TabIndex = 30
        '
        'RadLabel9
        '
        Me.RadLabel9.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel9.Location = New System.Drawing.Point(3, 4)
        Me.RadLabel9.Name = "RadLabel9"
        Me.RadLabel9.Size = New System.Drawing.Size(209, 18)
        Me.RadLabel9.TabIndex = 29
        Me.RadLabel9.Text = "  Repeatable Group Details  : "
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel1.Controls.Add(Me.RadLabel2)
        Me.Panel1.Controls.Add(Me.RadLabel4)
        Me.Panel1.Controls.Add(Me.RadLabel1)
        Me.Panel1.Controls.Add(Me.RadLabel5)
        Me.Panel1.Controls.Add(Me.RadLabel3)
        Me.Panel1.Location = New System.Drawing.Point(7, 22)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(108, 111)
        Me.Panel1.TabIndex = 28
        '
        'RadLabel2
        '
        Me.RadLabel2.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.RadLabel2.Location = New System.Drawing.Point(1, 26)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(73, 18)
        Me.RadLabel2.TabIndex = 21
        Me.RadLabel2.Text = "Comments"
        '
        'RadLabel4
        '
        Me.RadLabel4.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.RadLabel4.Location = New System.Drawing.Point(1, 90)
        Me.RadLabel4.Name = "RadLabel4"
        Me.RadLabel4.Size = New System.Drawing.Size(76, 18)
        Me.RadLabel4.TabIndex = 9
        Me.RadLabel4.Text = "Orientation"
        '
        'RadLabel1
        '
        Me.RadLabel1.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.RadLabel1.Location = New System.Drawing.Point(1, 4)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(43, 18)
        Me.RadLabel1.TabIndex = 20
        Me.RadLabel1.Text = "Name"
        '
        'RadLabel5
        '
        Me.RadLabel5.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.RadLabel5.Location = New System.Drawing.Point(1, 69)
        Me.RadLabel5.Name = "RadLabel5"
        Me.RadLabel5.Size = New System.Drawing.Size(44, 18)
        Me.RadLabel5.TabIndex = 11
        Me.RadLabel5.Text = "Offset"
        '
        'RadLabel3
        '
        Me.RadLabel3.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.RadLabel3.Location = New System.Drawing.Point(2, 47)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(45, 18)
        Me.RadLabel3.TabIndex = 10
        Me.RadLabel3.Text = "Range"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.White
        Me.Panel6.Controls.Add(Me.lblGrOrientation)
        Me.Panel6.Location = New System.Drawing.Point(120, 112)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(200, 18)
        Me.Panel6.TabIndex = 27
        Me.Panel6.Visible = False
        '
        'lblGrOrientation
        '
        Me.lblGrOrientation.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.lblGrOrientation.Location = New System.Drawing.Point(0, 1)
        Me.lblGrOrientation.Name = "lblGrOrientation"
        Me.lblGrOrientation.Size = New System.Drawing.Size(76, 18)
        Me.lblGrOrientation.TabIndex = 27
        Me.lblGrOrientation.Text = "Orientation"
        Me.lblGrOrientation.Visible = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.Controls.Add(Me.lblGrRange)
        Me.Panel4.Location = New System.Drawing.Point(120, 70)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(200, 18)
        Me.Panel4.TabIndex = 25
        Me.Panel4.Visible = False
        '
        'lblGrRange
        '
        Me.lblGrRange.BackColor = System.Drawing.Color.White
        Me.lblGrRange.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.lblGrRange.Location = New System.Drawing.Point(0, 1)
        Me.lblGrRange.Name = "lblGrRange"
        Me.lblGrRange.Size = New System.Drawing.Size(45, 18)
        Me.lblGrRange.TabIndex = 25
        Me.lblGrRange.Text = "Range"
        Me.lblGrRange.Visible = False
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.White
        Me.Panel5.Controls.Add(Me.lblGrOffset)
        Me.Panel5.Location = New System.Drawing.Point(120, 90)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(200, 18)
        Me.Panel5.TabIndex = 26
        Me.Panel5.Visible = False
        '
        'lblGrOffset
        '
        Me.lblGrOffset.BackColor = System.Drawing.Color.White
        Me.lblGrOffset.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.lblGrOffset.Location = New System.Drawing.Point(2, 0)
        Me.lblGrOffset.Name = "lblGrOffset"
        Me.lblGrOffset.Size = New System.Drawing.Size(44, 18)
        Me.lblGrOffset.TabIndex = 26
        Me.lblGrOffset.Text = "Offset"
        Me.lblGrOffset.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.lblGrComments)
        Me.Panel3.Location = New System.Drawing.Point(120, 50)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(200, 18)
        Me.Panel3.TabIndex = 24
        Me.Panel3.Visible = False
        '
        'lblGrComments
        '
        Me.lblGrComments.BackColor = System.Drawing.Color.White
        Me.lblGrComments.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.lblGrComments.Location = New System.Drawing.Point(0, 1)
        Me.lblGrComments.Name = "lblGrComments"
        Me.lblGrComments.Size = New System.Drawing.Size(73, 18)
        Me.lblGrComments.TabIndex = 24
        Me.lblGrComments.Text = "Comments"
        Me.lblGrComments.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.lblGrName)
        Me.Panel2.Location = New System.Drawing.Point(120, 27)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(200, 20)
        Me.Panel2.TabIndex = 23
        Me.Panel2.Visible = False
        '
        'lblGrName
        '
        Me.lblGrName.BackColor = System.Drawing.Color.White
        Me.lblGrName.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.lblGrName.Location = New System.Drawing.Point(2, 2)
        Me.lblGrName.Name = "lblGrName"
        Me.lblGrName.Size = New System.Drawing.Size(43, 18)
        Me.lblGrName.TabIndex = 23
        Me.lblGrName.Text = "Name"
        Me.lblGrName.Visible = False
        '
        'txtSearch
        '
        Me.txtSearch.AllowDrop = True
        Me.txtSearch.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.txtSearch.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.txtSearch.Location = New System.Drawing.Point(177, 35)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(220, 22)
        Me.txtSearch.TabIndex = 20
        Me.txtSearch.TabStop = False
        Me.txtSearch.Visible = False
        '
        'rtvFormFields
        '
        Me.rtvFormFields.AllowAdd = True
        Me.rtvFormFields.AllowDrop = True
        Me.rtvFormFields.BackColor = System.Drawing.SystemColors.Window
        Me.rtvFormFields.Cursor = System.Windows.Forms.Cursors.Default
        Me.rtvFormFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtvFormFields.Font = New System.Drawing.Font("Verdana", 10.0!)
        Me.rtvFormFields.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rtvFormFields.FullRowSelect = False
        Me.rtvFormFields.Location = New System.Drawing.Point(0, 0)
        Me.rtvFormFields.Name = "rtvFormFields"
        Me.rtvFormFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rtvFormFields.ShowLines = True
        Me.rtvFormFields.Size = New System.Drawing.Size(442, 568)
        Me.rtvFormFields.SpacingBetweenNodes = -1
        Me.rtvFormFields.TabIndex = 9
        Me.rtvFormFields.Text = "rtvForms"
        '
        'txtSearch1
        '
        Me.txtSearch1.AutoCompleteList = CType(resources.GetObject("txtSearch1.AutoCompleteList"), System.Collections.Generic.List(Of String))
        Me.txtSearch1.CaseSensitive = False
        Me.txtSearch1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearch1.Location = New System.Drawing.Point(166, 40)
        Me.txtSearch1.MinTypedCharacters = 2
        Me.txtSearch1.Name = "txtSearch1"
        Me.txtSearch1.SelectedIndex = -1
        Me.txtSearch1.Size = New System.Drawing.Size(220, 22)
        Me.txtSearch1.TabIndex = 24
        '
        'ucFormFieldData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.RadTabStrip1)
        Me.Name = "ucFormFieldData"
        Me.Size = New System.Drawing.Size(444, 660)
        Me.TabItem1.ContentPanel.ResumeLayout(False)
        Me.TabItem1.ContentPanel.PerformLayout()
        Me.TabItem2.ContentPanel.ResumeLayout(False)
        Me.TabItem2.ContentPanel.PerformLayout()
        CType(Me.RadTabStrip1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabItem1.ContentPanel.ResumeLayout(False)
        Me.TabItem1.ContentPanel.PerformLayout()
        CType(Me.lblLoading, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.RadLabel10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabItem2.ContentPanel.ResumeLayout(False)
        Me.TabItem2.ContentPanel.PerformLayout()
        Me.GrMiddle.ResumeLayout(False)
        CType(Me.RadLabel8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btn_Delete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Grbtm.ResumeLayout(False)
        Me.Grbtm.PerformLayout()
        CType(Me.RadLabel9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.lblGrOrientation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.lblGrRange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.lblGrOffset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.lblGrComments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.lblGrName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rtvFormFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Private WithEvents RadTabStrip1 As Telerik.WinControls.UI.RadTabStrip
    Private WithEvents TabItem1 As Telerik.WinControls.UI.TabItem
    Private WithEvents TabItem2 As Telerik.WinControls.UI.TabItem
    Private WithEvents RadLabel6 As Telerik.WinControls.UI.RadLabel
    Private WithEvents btnEdit As Telerik.WinControls.UI.RadButton
    Private WithEvents btn_Delete As Telerik.WinControls.UI.RadButton
    Private WithEvents btnAdd As Telerik.WinControls.UI.RadButton
    Private WithEvents RadLabel8 As Telerik.WinControls.UI.RadLabel
    Private WithEvents lblGrName As Telerik.WinControls.UI.RadLabel
    Private WithEvents lblGrComments As Telerik.WinControls.UI.RadLabel
    Private WithEvents lblGrRange As Telerik.WinControls.UI.RadLabel
    Private WithEvents lblGrOffset As Telerik.WinControls.UI.RadLabel
    Private WithEvents lblGrOrientation As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GrTop As System.Windows.Forms.Panel
    Friend WithEvents GrMiddle As System.Windows.Forms.Panel
    Friend WithEvents lstRepeatableGroup As System.Windows.Forms.ListBox
    Friend WithEvents Grbtm As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Private WithEvents RadLabel4 As Telerik.WinControls.UI.RadLabel
    Private WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Private WithEvents RadLabel5 As Telerik.WinControls.UI.RadLabel
    Private WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Private WithEvents RadLabel9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3 As System.Windows.Forms.Panel
    Private WithEvents RadLabel7 As Telerik.WinControls.UI.RadLabel
    Private WithEvents rtvFormFields As LBTreeView
    Private WithEvents lblLoading As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lstSearchFormField As ListBox
    Private WithEvents RadLabel10 As Telerik.WinControls.UI.RadLabel
    Private WithEvents txtSearch As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtSearch1 As AutoCompleteTextbox
    Friend WithEvents OptTaxyear As System.Windows.Forms.ComboBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
End Class

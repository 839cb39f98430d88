Imports AlriDorNew
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports System
Imports System.Xml.XPath
Imports System.Data
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient
Imports Microsoft.Office.Tools.Excel
Imports Add_Ins_Helper


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmView
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's disposal run even if disposing the container
        ' throws.
        Try
            ' This runs only on explicit disposal, not from the finalizer. components is Nothing
            ' if InitializeComponent never ran.
            If disposing AndAlso components IsNot Nothing Then
                ' Disposing the container also disposes ImageList1, because InitializeComponent
                ' creates ImageList1 with this container as its owner.
                components.Dispose()
            End If
        Finally
            ' The controls are not in the components container. The base form disposes them
            ' through its Controls collection during this call.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Created with the components container, so it is disposed along with it. Keys are set by
    ''' index: index 0 is "clip_image002.png" and index 1 is "clip_image001.png", so index order is
    ''' not name order.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmView))
        Me.RadCrFaxFormtreeview = New Telerik.WinControls.UI.RadTreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.lblInstruction1 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblCrYr = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblPrYr = New System.Windows.Forms.Label()
        Me.RadPrFaxFormtreeview = New Telerik.WinControls.UI.RadTreeView()
        Me.Panel3 = New System.Windows.Forms.Panel()
        CType(Me.RadCrFaxFormtreeview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.RadPrFaxFormtreeview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadCrFaxFormtreeview
        '
        Me.RadCrFaxFormtreeview.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadCrFaxFormtreeview.AutoCheckChildNodes = False
        Me.RadCrFaxFormtreeview.CheckBoxes = True
        Me.RadCrFaxFormtreeview.ExpandAnimation = Telerik.WinControls.UI.ExpandAnimation.None
        Me.RadCrFaxFormtreeview.Location = New System.Drawing.Point(3, 33)
        Me.RadCrFaxFormtreeview.Name = "RadCrFaxFormtreeview"
        Me.RadCrFaxFormtreeview.Size = New System.Drawing.Size(432, 471)
        Me.RadCrFaxFormtreeview.SpacingBetweenNodes = -1
        Me.RadCrFaxFormtreeview.TabIndex = 0
        Me.RadCrFaxFormtreeview.Text = "RadTreeView1"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "clip_image002.png")
        Me.ImageList1.Images.SetKeyName(1, "clip_image001.png")
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(612, 587)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 27)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = "OK"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.Location = New System.Drawing.Point(774, 587)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(75, 27)
        Me.btnExit.TabIndex = 7
        Me.btnExit.Text = "Cancel"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'lblInstruction1
        '
        Me.lblInstruction1.BackColor = System.Drawing.Color.White
        Me.lblInstruction1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstruction1.ForeColor = System.Drawing.Color.Red
        Me.lblInstruction1.Location = New System.Drawing.Point(15, 539)
        Me.lblInstruction1.Name = "lblInstruction1"
        Me.lblInstruction1.Size = New System.Drawing.Size(865, 16)
        Me.lblInstruction1.TabIndex = 9
        Me.lblInstruction1.Text = "Instructions:To exclude a form from the qualifying income calculation, deselect t" & _
            "he form from the table above and click ‘Apply’.   "
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(15, 555)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(865, 26)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Click ‘Ok’ to apply the changes and Exit. Click ‘Cancel’ to Exit the window witho" & _
            "ut making any changes."
        '
        'btnApply
        '
        Me.btnApply.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApply.Location = New System.Drawing.Point(693, 587)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(75, 27)
        Me.btnApply.TabIndex = 11
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Location = New System.Drawing.Point(12, 13)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.RadCrFaxFormtreeview)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.RadPrFaxFormtreeview)
        Me.SplitContainer1.Size = New System.Drawing.Size(871, 515)
        Me.SplitContainer1.SplitterDistance = 440
        Me.SplitContainer1.TabIndex = 12
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblCrYr)
        Me.Panel1.Location = New System.Drawing.Point(3, 7)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(432, 26)
        Me.Panel1.TabIndex = 4
        '
        'lblCrYr
        '
        Me.lblCrYr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCrYr.AutoSize = True
        Me.lblCrYr.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblCrYr.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCrYr.Location = New System.Drawing.Point(166, 5)
        Me.lblCrYr.Name = "lblCrYr"
        Me.lblCrYr.Size = New System.Drawing.Size(93, 14)
        Me.lblCrYr.TabIndex = 1
        Me.lblCrYr.Text = "Current Year"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblPrYr)
        Me.Panel2.Location = New System.Drawing.Point(2, 7)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(421, 27)
        Me.Panel2.TabIndex = 5
        '
        'lblPrYr
        '
        Me.lblPrYr.AutoSize = True
        Me.lblPrYr.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblPrYr.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrYr.Location = New System.Drawing.Point(147, 4)
        Me.lblPrYr.Name = "lblPrYr"
        Me.lblPrYr.Size = New System.Drawing.Size(76, 14)
        Me.lblPrYr.TabIndex = 5
        Me.lblPrYr.Text = "Prior Year"
        '
        'RadPrFaxFormtreeview
        '
        Me.RadPrFaxFormtreeview.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadPrFaxFormtreeview.CheckBoxes = True
        Me.RadPrFaxFormtreeview.Location = New System.Drawing.Point(3, 33)
        Me.RadPrFaxFormtreeview.Name = "RadPrFaxFormtreeview"
        Me.RadPrFaxFormtreeview.Size = New System.Drawing.Size(419, 471)
        Me.RadPrFaxFormtreeview.SpacingBetweenNodes = -1
        Me.RadPrFaxFormtreeview.TabIndex = 2
        Me.RadPrFaxFormtreeview.Text = "RadTreeView2"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Location = New System.Drawing.Point(12, 535)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(871, 86)
        Me.Panel3.TabIndex = 13
        '
        'FrmView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(896, 628)
        Me.Controls.Add(Me.lblInstruction1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmView"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "View Forms"
        CType(Me.RadCrFaxFormtreeview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.RadPrFaxFormtreeview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' Check boxes here are independent: AutoCheckChildNodes is False, so checking a parent does
    ''' not check its child forms. The prior-year tree does not set this and keeps the control's
    ''' default.
    ''' </summary>
    Private WithEvents RadCrFaxFormtreeview As Telerik.WinControls.UI.RadTreeView
    ''' <summary>
    ''' Shown as "OK". The instruction label says it applies the changes and closes the window.
    ''' </summary>
    Friend WithEvents btnSave As System.Windows.Forms.Button
    ''' <summary>
    ''' Shown as "Cancel". The instruction label says it closes without making changes.
    ''' </summary>
    Friend WithEvents btnExit As System.Windows.Forms.Button
    ''' <summary>
    ''' Red instruction text placed inside the Panel3 frame. It sits at y 539 and is 16 high, so
    ''' Label1 begins at y 555, directly below it.
    ''' </summary>
    Friend WithEvents lblInstruction1 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' The three buttons sit side by side, each 75 wide: OK at x 612, Apply at 693 and Cancel at
    ''' 774. That leaves a 6-pixel gap, since 612 + 75 = 687 and 693 − 687 = 6.
    ''' </summary>
    Friend WithEvents btnApply As System.Windows.Forms.Button
    ''' <summary>
    ''' SplitterDistance 440 gives the left half to the current-year tree, which is 432 wide at x 3.
    ''' The prior-year tree and its header go in Panel2 on the right.
    ''' </summary>
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' Unlike the current-year tree, AutoCheckChildNodes and ExpandAnimation are left at their
    ''' defaults, so the two trees may behave differently when a parent node is checked.
    ''' </summary>
    Private WithEvents RadPrFaxFormtreeview As Telerik.WinControls.UI.RadTreeView
    ''' <summary>
    ''' A grey header strip for the current-year tree. It starts at y 7 and is 26 high, so it ends
    ''' at y 33, exactly where the tree begins.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblCrYr As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblPrYr As System.Windows.Forms.Label
    ''' <summary>
    ''' The frame behind the instructions and buttons. It is added to Controls last, so it is lowest
    ''' in the z-order and the labels and buttons draw over it.
    ''' </summary>
    Friend WithEvents Panel3 As System.Windows.Forms.Panel

    ''' <summary>
    ''' Dim at class level declares a Private field, unlike the Public fields around it.
    ''' </summary>
    Dim dragNode As RadTreeNode
    Private _LoanApplication As LoanApplication
    Public tg As RadTreeNode
    Dim dsviewFormData As DataSet
    Dim dsApplictionRepetableGroupData As DataSet
    Dim dsRepetableFaxFormId As DataSet
    Dim UsedRange As Excel.Range
    ''' <summary>
    ''' A public Integer field, so it is 0 until something assigns it.
    ''' </summary>
    Public AppendCellRow As Integer
    Public AppendCellColumn As Integer
    Public NativeWorksheet As Excel.Worksheet
    ''' <summary>
    ''' A VSTO worksheet host item, separate from the interop NativeWorksheet above. Both are
    ''' Nothing until assigned.
    ''' </summary>
    Public worksheet As Microsoft.Office.Tools.Excel.Worksheet
    Public lastAppendedRepetableGroupRange As String
    Public dstemplateinfo As DataSet
    Public dsExistingFaxFormData As DataSet
    Public RepeatableRangeName As String
End Class

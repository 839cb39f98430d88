Imports Add_Ins_Helper

Partial Class GalleVik
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Component Designer.
        InitializeComponent()

        CommonFnct = New CommonFunction
        objTempDesignData = New TemplateDesignerData
        dtDesignerData = New DataTable
        objFormFieldData = New ucFormFieldData
        objRefreshToolbar = New ucRefreshToolbar
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GalleVik))
        Me.Tab1 = Me.Factory.CreateRibbonTab
        Me.Group1 = Me.Factory.CreateRibbonGroup
        Me.btnEnable = Me.Factory.CreateRibbonButton
        Me.tbDesignTemplate = Me.Factory.CreateRibbonToggleButton
        Me.tbValidatetemplate = Me.Factory.CreateRibbonButton
        Me.btn_Manage_Tempt = Me.Factory.CreateRibbonButton
        Me.tbAddDocument = Me.Factory.CreateRibbonButton
        Me.tbViewForms = Me.Factory.CreateRibbonButton
        '
        'Tab1
        '
        Me.Tab1.Groups.Add(Me.Group1)
        Me.Tab1.Label = "GalleVik"
        Me.Tab1.Name = "Tab1"
        '
        'Group1
        '
        Me.Group1.Items.Add(Me.btnEnable)
        Me.Group1.Items.Add(Me.tbDesignTemplate)
        Me.Group1.Items.Add(Me.tbValidatetemplate)
        Me.Group1.Items.Add(Me.btn_Manage_Tempt)
        Me.Group1.Items.Add(Me.tbAddDocument)
        Me.Group1.Items.Add(Me.tbViewForms)
        Me.Group1.Label = "GalleVik"
        Me.Group1.Name = "Group1"
        '
        'btnEnable
        '
        Me.btnEnable.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnEnable.Image = Global.MortgageAddIns.My.Resources.Resources.newenable
        Me.btnEnable.Label = "Login"
        Me.btnEnable.Name = "btnEnable"
        Me.btnEnable.ShowImage = True
        '
        'tbDesignTemplate
        '
        Me.tbDesignTemplate.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.tbDesignTemplate.Image = CType(resources.GetObject("tbDesignTemplate.Image"), System.Drawing.Image)
        Me.tbDesignTemplate.Label = "Design Template"
        Me.tbDesignTemplate.Name = "tbDesignTemplate"
        Me.tbDesignTemplate.ShowImage = True
        '
        'tbValidatetemplate
        '
        Me.tbValidatetemplate.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.tbValidatetemplate.Image = CType(resources.GetObject("tbValidatetemplate.Image"), System.Drawing.Image)
        Me.tbValidatetemplate.Label = "Validate"
        Me.tbValidatetemplate.Name = "tbValidatetemplate"
        Me.tbValidatetemplate.ShowImage = True
        '
        'btn_Manage_Tempt
        '
        Me.btn_Manage_Tempt.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btn_Manage_Tempt.Image = CType(resources.GetObject("btn_Manage_Tempt.Image"), System.Drawing.Image)
        Me.btn_Manage_Tempt.Label = "Upload"
        Me.btn_Manage_Tempt.Name = "btn_Manage_Tempt"
        Me.btn_Manage_Tempt.ShowImage = True
        '
        'tbAddDocument
        '
        Me.tbAddDocument.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.tbAddDocument.Image = CType(resources.GetObject("tbAddDocument.Image"), System.Drawing.Image)
        Me.tbAddDocument.Label = "Add Document"
        Me.tbAddDocument.Name = "tbAddDocument"
        Me.tbAddDocument.ShowImage = True
        '
        'tbViewForms
        '
        Me.tbViewForms.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.tbViewForms.Image = CType(resources.GetObject("tbViewForms.Image"), System.Drawing.Image)
        Me.tbViewForms.Label = "View Forms"
        Me.tbViewForms.Name = "tbViewForms"
        Me.tbViewForms.ShowImage = True
        '
        'GalleVik
        '
        Me.Name = "GalleVik"
        Me.RibbonType = "Microsoft.Excel.Workbook"
        Me.Tabs.Add(Me.Tab1)
        AddHandler Me.btnEnable.Click, AddressOf Me.btnEnable_Click
        AddHandler Me.tbDesignTemplate.Click, AddressOf Me.tbDesignTemplate_Click
        AddHandler Me.tbValidatetemplate.Click, AddressOf Me.tbValidatetemplate_Click
        AddHandler Me.btn_Manage_Tempt.Click, AddressOf Me.btn_Manage_Tempt_Click
        AddHandler Me.tbAddDocument.Click, AddressOf Me.tbAddDocument_Click
        AddHandler Me.tbViewForms.Click, AddressOf Me.tbViewForms_Click

    End Sub

    Friend WithEvents Tab1 As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents Group1 As Microsoft.Office.Tools.Ribbon.RibbonGroup

    ' The add-in's two task panes and the controls they host: ThisAddIn adds them at startup.
    Friend RepetableGroupTaskPane As Microsoft.Office.Tools.CustomTaskPane
    Friend RefreshTaskPane As Microsoft.Office.Tools.CustomTaskPane
    Friend objFormFieldData As ucFormFieldData
    Friend objRefreshToolbar As ucRefreshToolbar

    ''' <summary>
    ''' Shows the template designer pane while the toggle is down, with the tax years, the form
    ''' tree and the workbook's repeatable groups loaded into it; hides it when the toggle is up.
    ''' </summary>
    Private Sub tbDesignTemplate_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
        Try
            RepetableGroupTaskPane.Visible = tbDesignTemplate.Checked
            If tbDesignTemplate.Checked Then
                objFormFieldData.FillTaxYear()
                objFormFieldData.LoadFormFieldData()
            End If
        Catch ex As Exception
            CommonFnct.WriteToErrorLog(ex.Message, ex.StackTrace, "GalleVik AddinsError")
            MsgBox(ex.Message.ToString)
        End Try
    End Sub

    Public Function SheetExists() As Boolean
        Return Globals.ThisAddIn.SheetExists()
    End Function
End Class

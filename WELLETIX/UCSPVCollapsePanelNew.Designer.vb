<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCSPVCollapsePanelNew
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCSPVCollapsePanelNew))
        Me.ObjImgLst = New System.Windows.Forms.ImageList(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.SuspendLayout()
        '
        'ObjImgLst
        '
        Me.ObjImgLst.ImageStream = CType(resources.GetObject("ObjImgLst.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ObjImgLst.TransparentColor = System.Drawing.Color.Transparent
        Me.ObjImgLst.Images.SetKeyName(0, "CPPlus.gif")
        Me.ObjImgLst.Images.SetKeyName(1, "CPMinus.gif")
        Me.ObjImgLst.Images.SetKeyName(2, "input_form.gif")
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Text = "NotifyIcon1"
        Me.NotifyIcon1.Visible = True
        '
        'UCSPVCollapsePanelNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "UCSPVCollapsePanelNew"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ObjImgLst As System.Windows.Forms.ImageList
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon

End Class

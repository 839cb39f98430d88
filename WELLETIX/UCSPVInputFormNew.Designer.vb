<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCSPVInputFormNew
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
        Me.ObjPicBx = New System.Windows.Forms.Panel
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.FreezePanel = New System.Windows.Forms.Panel
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ObjPicBx
        '
        Me.ObjPicBx.Location = New System.Drawing.Point(108, 73)
        Me.ObjPicBx.Name = "ObjPicBx"
        Me.ObjPicBx.Size = New System.Drawing.Size(22, 15)
        Me.ObjPicBx.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(15, 20)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainer1.Size = New System.Drawing.Size(49, 118)
        Me.SplitContainer1.SplitterDistance = 52
        Me.SplitContainer1.TabIndex = 6
        '
        'FreezePanel
        '
        Me.FreezePanel.Location = New System.Drawing.Point(108, 20)
        Me.FreezePanel.Name = "FreezePanel"
        Me.FreezePanel.Size = New System.Drawing.Size(45, 20)
        Me.FreezePanel.TabIndex = 5
        '
        'UCSPVInputFormNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.FreezePanel)
        Me.Controls.Add(Me.ObjPicBx)
        Me.Name = "UCSPVInputFormNew"
        Me.Size = New System.Drawing.Size(195, 156)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ObjPicBx As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents FreezePanel As System.Windows.Forms.Panel

End Class

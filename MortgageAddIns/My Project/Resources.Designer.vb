'------------------------------------------------------------------------------
' My.Resources of the add-in: the images the ribbon and the refresh toolbar use (blank placeholders
' in Resources.resx).
'------------------------------------------------------------------------------

Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("MortgageAddIns.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Alert2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Alert2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btnbackcolor() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("btnbackcolor"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property newdisable() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("newdisable"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property newenable() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("newenable"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Question1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Question1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property refres_background_new() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("refres_background_new"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace

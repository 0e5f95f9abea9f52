Namespace My.Resources

    ''' <summary>The pictures of My/Resources/Resources.resx (blank placeholders of the ribbon buttons).</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("jalvinex.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property print_32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("print_32x32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property new_32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("new_32x32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property go_32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("go_32x32"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace

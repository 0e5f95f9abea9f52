Namespace My.Resources

    ''' <summary>The pictures of My/Resources/Resources.resx (blank placeholders of the menu, button and title-strip pictures).</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("norteTor.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property apps_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("apps_16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property close_16x161() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("close_16x161"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property about_32x321() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("about_32x321"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property open_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("open_16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cancel_changes() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cancel_changes"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property save_changes() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("save_changes"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property close_button_finished_1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("close_button_finished_1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property close_button_finished_2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("close_button_finished_2"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace

Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WinForms reads this when the window handle is created. Style changes made here only take
    ''' effect on handle creation or re-creation, not on a live window.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams

        'Lets Override CreateParams
        Get
            ' Starting from the base parameters keeps every style, extended style and class
            ' setting the designer and base form already chose. Only the frame bits are changed
            ' below.
            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams

            ' This And clears exactly the two WS_CAPTION style bits and keeps every other bit. It
            ' runs before the Or lines so it cannot wipe out any bit they add.
            cp.Style = cp.Style And Not WS_CAPTION
            'Lets add Windows Dialog Frame Style
            cp.Style = cp.Style Or WS_DLGFRAME
            'and we want it to be resizable
            'so add Thick Frame Style
            cp.Style = cp.Style Or WS_THICKFRAME

            ' The same object is returned on every read, so the adjusted frame also applies
            ' whenever the handle is re-created.
            Return cp

        End Get

    End Property


#Region "Declaration"

#End Region


End Class

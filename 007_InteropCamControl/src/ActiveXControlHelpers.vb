' Helpers Cam uses as an ActiveX face: OLE colours (0x00BBGGRR integers) and focus/validation of its children.
Friend Module ActiveXControlHelpers

    Public Function GetOleColorFromColor(ByVal c As Color) As Integer
        Return ColorTranslator.ToOle(c)
    End Function

    Public Function GetColorFromOleColor(ByVal oleColor As Integer) As Color
        Return ColorTranslator.FromOle(oleColor)
    End Function

    ''' <summary>
    ''' Gives the control and every control inside it, now and later added, the handler for losing focus, so the
    ''' user control learns when focus leaves it from any of its children.
    ''' </summary>
    Public Sub WireUpHandlers(ByVal ctl As Control, ByVal handler As EventHandler)
        AddHandler ctl.LostFocus, handler
        AddHandler ctl.ControlAdded, Sub(sender As Object, e As ControlEventArgs) WireUpHandlers(e.Control, handler)
        For Each child As Control In ctl.Controls
            WireUpHandlers(child, handler)
        Next
    End Sub

    ''' <summary>
    ''' Called when the user control itself loses focus. An ActiveX site would be told here that focus moved; in a
    ''' Windows Forms host (and on Mono, where there is no ActiveX site) the host's own focus handling does that, so
    ''' nothing is left to do.
    ''' </summary>
    Public Sub HandleFocus(ByVal ctl As Control)
    End Sub

End Module

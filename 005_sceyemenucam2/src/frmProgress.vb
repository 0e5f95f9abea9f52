''' <summary>
''' Form class that declares no members or behaviour in its body.
''' </summary>
Public Class frmProgress

End Class

''' <summary>
''' Form class that declares no members or event handlers of its own.
''' </summary>
Public Class frmProgress

End Class

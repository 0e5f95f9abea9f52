''' <summary>
''' Declares a public class with no members, adding no behavior or state.
''' </summary>
Public Class Form2

End Class

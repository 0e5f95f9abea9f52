''' <summary>
''' Holds recipient, subject, body and file name for the caller. On load it starts a 100 ms timer,
''' and the first tick disables it, so the tick handler runs only once.
''' </summary>
Public Class FrmMail

    Public Recipient As String
    Public Subject As String
    Public BodyText As String
    Public strFilename As String

    Public Event MailFinished()
    Private WithEvents _Timer As System.Windows.Forms.Timer

    Private Sub FrmMail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _Timer = New System.Windows.Forms.Timer()
        _Timer.Interval = 100
        _Timer.Enabled = True
    End Sub

    Private Sub _Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Timer.Tick
        _Timer.Enabled = False
    End Sub
End Class

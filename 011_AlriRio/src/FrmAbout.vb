''' <summary>
''' The about dialog. Form2 fills the four groups (software version, camera serial number and
''' firmware, operating system, memory) and the camera fields, then shows it modally; OK closes it.
''' </summary>
Public Class FrmAbout

    Public m_iSerialNumber As Integer
    Public m_strSelectedLanguage As String = ""
    Public m_strSerialNumberString As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class

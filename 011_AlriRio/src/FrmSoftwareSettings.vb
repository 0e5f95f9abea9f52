''' <summary>
''' The software settings dialog. Form2 fills its controls, then shows it modally. OK raises
''' SettingsChanged with every value when something was changed (b_Dirty); the camera zoom button
''' raises AdjustCamera and the language button UpdateLngFile while the dialog is open.
''' </summary>
Public Class FrmSoftwareSettings

    Public Event SettingsChanged(ByVal strArchiveFolder As String, ByVal bAutoCloseDocument As Boolean, ByVal bAutoCloseDocumentAfterPDF As Boolean, ByVal iFileCompression As Integer, ByVal bPowerFrequence_50Hz As Boolean, ByVal strDefaultExtension As String, ByVal bFastMode As Boolean, ByVal iOCRLanguageIndex As Integer, ByVal iTimeInterval As Integer)
    Public Event AdjustCamera(ByVal bEnlargeView As Boolean)
    Public Event UpdateLngFile(ByVal strLanguage As String)

    Public b_Dirty As Boolean
    Public b_ZoomedState As Boolean

    Public m_strFolderBrowserDescription_Text As String = ""
    Public m_strMinuteText As String = "Minute"
    Public m_strMinutesText As String = "Minuten"
    Public m_strSecondText As String = "Sekunde"
    Public m_strSecondsText As String = "Sekunden"
    Public m_strGroupBoxTimeIntervalText As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Puts the track bar on the first step that takes at least iSeconds (the steps of
    ''' frmTimeScanConfiguration: 5 s to 1 h), so the stored interval is shown as it was chosen.
    ''' </summary>
    Public Sub SetTimeIntervalTrackbar(ByVal iSeconds As Integer)
        Dim iValue As Integer = TrackBar1.Minimum
        While iValue < TrackBar1.Maximum AndAlso frmTimeScanConfiguration.ConvertTrackBarValueToSeconds(iValue) < iSeconds
            iValue += 1
        End While
        TrackBar1.Value = iValue
        ShowTimeInterval()
        If m_strGroupBoxTimeIntervalText.Length > 0 Then GroupBox7.Text = m_strGroupBoxTimeIntervalText
    End Sub

    Private Sub ShowTimeInterval()
        Dim iInterval As Integer = frmTimeScanConfiguration.ConvertTrackBarValueToSeconds(TrackBar1.Value)
        Dim iMinutes As Integer = iInterval \ 60
        Dim iSeconds As Integer = iInterval Mod 60
        Dim strText As String = ""
        If iMinutes > 0 Then strText = iMinutes & " " & If(iMinutes = 1, m_strMinuteText, m_strMinutesText) & " "
        If iSeconds > 0 Or iMinutes = 0 Then strText &= iSeconds & " " & If(iSeconds = 1, m_strSecondText, m_strSecondsText)
        Label1.Text = strText.Trim
    End Sub

    Private Sub TrackBar1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.ValueChanged
        ShowTimeInterval()
        b_Dirty = True
    End Sub

    Private Sub Setting_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged, CheckBox1.CheckedChanged, CheckBox2.CheckedChanged, RadioButton1.CheckedChanged, RadioButton3.CheckedChanged, RadioButton5.CheckedChanged, RB_FastMode_on.CheckedChanged, ComboBox_OCR_Language.SelectedIndexChanged
        b_Dirty = True
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        FolderBrowserDialog1.Description = m_strFolderBrowserDescription_Text
        FolderBrowserDialog1.SelectedPath = TextBox1.Text
        If FolderBrowserDialog1.ShowDialog(Me) = DialogResult.OK Then
            TextBox1.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub CheckBox_ZoomCamera_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_ZoomCamera.CheckedChanged
        b_ZoomedState = CheckBox_ZoomCamera.Checked
        RaiseEvent AdjustCamera(b_ZoomedState)
    End Sub

    ''' <summary>
    ''' Asks for the language the program runs in, as stored in its settings.
    ''' </summary>
    Private Sub Button_UpdateLanguage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_UpdateLanguage.Click
        Dim oRegistry As New ClsRegistry
        RaiseEvent UpdateLngFile(oRegistry.GetStrValue("Language", "Value", "German", False))
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        If b_Dirty Then
            RaiseEvent SettingsChanged(TextBox1.Text, CheckBox1.Checked, CheckBox2.Checked, If(RadioButton1.Checked, 0, 1), RadioButton3.Checked, If(RadioButton5.Checked, ".tiff", ".tif"), RB_FastMode_on.Checked, ComboBox_OCR_Language.SelectedIndex, frmTimeScanConfiguration.ConvertTrackBarValueToSeconds(TrackBar1.Value))
            b_Dirty = False
        End If
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class

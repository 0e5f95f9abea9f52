''' <summary>
''' Lets the user pick a time interval in seconds with a slider. Each slider move converts the
''' position to seconds, stores it in m_iSelectedTimeInterval and shows it as minute and second
''' text. OK or Cancel sets m_bOK and only hides the form, so the caller can still read both fields
''' afterwards.
''' </summary>
Public Class frmTimeScanConfiguration

    Public m_bOK As Boolean = False
    Public m_iSelectedTimeInterval As Integer
    Public m_strMinuteText As String = "Minute"
    Public m_strMinutesText As String = "Minuten"
    Public m_strSecondsText As String = "Sekunden"

    Private Sub Btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_OK.Click
        m_bOK = True
        Me.Hide()
    End Sub

    Private Sub Btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Cancel.Click
        m_bOK = False
        Me.Hide()
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        TrackBar1.Value = 5
        ' Moving to 5 and then back to 0 makes ValueChanged fire, so the interval and text are set
        ' even though the start value is 0.
        TrackBar1.Value = 0

    End Sub

    Friend Shared Function ConvertTrackBarValueToSeconds(ByVal iValue As Integer) As Integer

        Dim iTimeSeconds As Integer = 5

        ' The steps get coarser along the slider: 1 s up to 60 s, then 5 s up to 120 s, then 10 s
        ' up to 300 s, then 60 s. For example, 90 gives 300 + 5 * 60 = 600 s. Negative values keep
        ' 5.
        If (iValue >= 0) And (iValue <= 55) Then
            iTimeSeconds = 5 + iValue
        ElseIf (iValue > 55) And (iValue <= 67) Then
            iTimeSeconds = 60 + ((iValue - 55) * 5)
        ElseIf (iValue > 67) And (iValue <= 85) Then
            iTimeSeconds = 120 + ((iValue - 67) * 10)
        ElseIf iValue > 85 Then
            iTimeSeconds = 300 + ((iValue - 85) * 60)
        End If

        Return iTimeSeconds

    End Function

    Private Function GetTimeText(ByVal iSeconds As Integer) As String

        Dim strText As String = ""

        If iSeconds >= 0 Then
            'Minutes
            Dim iMinutes As Integer = iSeconds \ 60

            ' The remainder is never negative here, so seconds are always added: 120 gives "2
            ' Minuten 0 Sekunden". Trim removes the leading space when there are no minutes.
            Dim iRest As Integer = iSeconds - (60 * iMinutes)

            If iMinutes > 0 Then
                If iMinutes = 1 Then
                    strText = strText & iMinutes & " " & m_strMinuteText
                Else
                    strText = strText & iMinutes & " " & m_strMinutesText
                End If
            End If

            If iRest >= 0 Then
                strText = strText & " " & iRest & " " & m_strSecondsText
            End If

        End If

        Return strText.Trim

    End Function

    Private Sub TrackBar1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.ValueChanged
        m_iSelectedTimeInterval = ConvertTrackBarValueToSeconds(TrackBar1.Value)
        TextBox1.Text = GetTimeText(m_iSelectedTimeInterval)
    End Sub

End Class

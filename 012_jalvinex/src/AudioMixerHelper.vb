' The system's sound mixer, which ScreenControl's volume keys turn. The mixer is a device that can't be had
' here: this class keeps the volume it is given (one device, so one volume for the whole program).
Public Class AudioMixerHelper

    Private Shared m_iVolume As Integer

    Public Function GetVolume() As Integer
        Return m_iVolume
    End Function

    Public Sub SetVolume(ByVal iVolume As Integer)
        m_iVolume = iVolume
    End Sub

End Class

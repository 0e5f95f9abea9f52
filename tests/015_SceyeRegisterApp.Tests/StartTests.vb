Imports System.Diagnostics
Imports System.IO

Public Class StartTests

    ' The program is started as a user would start it; its window is looked up on the X display.
    <Fact>
    Public Sub Start_ShowsTheTimeLimitNotice()
        Dim strExe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SceyeRegisterApp.exe")
        Using p As Process = Process.Start(New ProcessStartInfo("mono", """" & strExe & """") With {.UseShellExecute = False})
            Try
                Dim bFound As Boolean = False
                For i As Integer = 1 To 60
                    If Tool("xwininfo", "-root -tree").Contains("""Time limit active""") Then bFound = True : Exit For
                    Threading.Thread.Sleep(250)
                Next
                Assert.True(bFound)
                Assert.False(p.HasExited)
            Finally
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
    End Sub

End Class

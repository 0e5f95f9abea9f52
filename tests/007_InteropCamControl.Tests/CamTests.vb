Imports System.IO
Imports Microsoft.Win32
Imports InteropCamControl

' One WinForms host at a time: the tests share the display and the camera's device state.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the Cam control on a real form and camera. The assembly attribute above makes these tests
''' run one after another, because they share the display and the device state. The tests check
''' capture return codes, save settings that still apply while the licence is refused, and OLE
''' colour conversion.
''' </summary>
Public Class CamTests
    Private Const ProfileRoot As String = "Software\Telratro\Sceye5\sceye_menu2\"

    ''' <summary>
    ''' Runs a test on a shown form holding a Cam under a registry profile of its own, deleted afterwards; the test
    ''' gets a file name for its captures, deleted afterwards too.
    ''' </summary>
    Private Shared Sub WithCam(ByVal test As Action(Of Cam, String))
        ' A fresh GUID per run gives each test its own profile key, so the DeleteSubKeyTree in the
        ' Finally removes only what this test wrote.
        Dim strAppName As String = "Tests007_" & Guid.NewGuid().ToString("N")
        Dim strFile As String = TempFile(".png")
        Using f As New Form With {.Size = New Size(460, 600)}, c As New Cam With {.Dock = DockStyle.Fill}
            f.Controls.Add(c)
            f.Show()
            ' The Finally runs before Using disposes the form and control, so ExitControl runs
            ' while the control still exists.
            Try
                c.SetAppName(strAppName)
                test(c, strFile)
            Finally
                c.ExitControl()
                f.Close()
                ' The pump lets queued window messages run before the profile key and the capture
                ' file are removed.
                CamHost.Pump(100)
                ' Passing False means no exception is thrown when the test never created the key.
                Registry.CurrentUser.DeleteSubKeyTree(ProfileRoot & strAppName, False)
                File.Delete(strFile)
            End Try
        End Using
    End Sub

    Private Shared Sub Start(ByVal c As Cam)
        c.InitCameraExt("YOUR_LICENSE_NAME", "YOUR_LICENSE_KEY")
        c.StartLive()
        ' Waits until GetConnectionStatus reports 3, then lets the settings settle. The pause is
        ' 1200 ms here, against 1500 ms in CamHost.Start.
        CamHost.WaitFor(Function() c.GetConnectionStatus() = 3)
        CamHost.Pump(1200)
    End Sub

    ''' <summary>
    ''' With an empty extension the result is a path that is never created. The capture test uses it
    ''' as a folder that isn't there.
    ''' </summary>
    Private Shared Function TempFile(ByVal strExtension As String) As String
        Return Path.Combine(Path.GetTempPath(), "cam007_" & Guid.NewGuid().ToString("N") & strExtension)
    End Function

    <Fact>
    Public Sub Captures_ReturnTheCamerasAnswer_AndGetImageBase64HandsOnTheLastOnce()
        WithCam(Sub(c, strFile)
                    Assert.Equal(-1L, c.GetFrameSync(strFile))   ' no camera connected yet
                    Start(c)
                    Assert.Equal(0L, c.GetFrameSync(strFile))
                    Assert.True(File.Exists(strFile))
                    ' The target's parent folder does not exist, so GetFrameAsync answers -2
                    ' rather than starting a capture.
                    Assert.Equal(-2, c.GetFrameAsync(Path.Combine(TempFile(""), "page.png")))   ' a folder that isn't there

                    ' The last frame is written to the same file again, and the expected Base64 is
                    ' read from it. The checks that follow show GetImageBase64 consumes that file:
                    ' the file is gone and a second call gives an empty string.
                    Assert.Equal(0, c.GetLastFrameExt(strFile, 1))
                    Dim expected As String = Convert.ToBase64String(File.ReadAllBytes(strFile))
                    Assert.Equal(expected, c.GetImageBase64())
                    Assert.False(File.Exists(strFile))
                    Assert.Equal("", c.GetImageBase64())
                End Sub)
    End Sub

    <Fact>
    Public Sub SaveSettingsAndSelection_ReturnTheAnswer_AndReachTheCapture_WhileTheLicenceIsRefused()
        WithCam(Sub(c, strFile)
                    Start(c)
                    ' The licence is refused, yet each setter below still answers 0, and the
                    ' capture shows the settings took effect.
                    Assert.Equal(-1, c.RegisterUserLicence("ANY-USER-LICENCE"))
                    Assert.Equal(0, c.SetSaveDPI(100))
                    Assert.Equal(0, c.SetSaveColorMode(2))
                    Assert.Equal(0, c.SetSaveAddParam(64 + 5))
                    Assert.Equal(0, c.SetSelection(10, 300, 20, 400))
                    Dim l, r, t, b As Integer
                    ' Reads back what SetSelection stored, in the order left, right, top, bottom.
                    c.GetSelection(0, l, r, t, b)
                    Assert.Equal({10, 300, 20, 400}, {l, r, t, b})
                    Assert.Equal(0L, c.GetFrameSync(strFile))
                    Using s As FileStream = File.OpenRead(strFile), img As New Bitmap(s)
                        Assert.Equal(100, CInt(img.HorizontalResolution))
                        ' The test expects colour mode 2 to give equal red, green and blue at a
                        ' point a third into the image.
                        Dim px As Color = img.GetPixel(img.Width \ 3, img.Height \ 3)
                        Assert.True(px.R = px.G AndAlso px.G = px.B, px.ToString())
                    End Using
                End Sub)
    End Sub

    <Fact>
    Public Sub ColoursAreOleColours()
        Using c As New Cam
            ' OLE colours are laid out as &H00BBGGRR, so &HFF is pure red. Color.FromArgb(1, 2, 3)
            ' has R=1, G=2, B=3 and becomes &H030201.
            c.ForegroundColor = &HFF
            Assert.Equal(Color.Red.ToArgb(), c.ForeColor.ToArgb())
            c.BackColor = Color.FromArgb(1, 2, 3)
            Assert.Equal(&H30201, c.BackgroundColor)
        End Using
    End Sub
End Class

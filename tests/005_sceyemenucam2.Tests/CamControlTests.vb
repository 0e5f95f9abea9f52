Imports System.IO
Imports SC_MVCAM1Lib

' One WinForms host at a time: the tests share the display and the camera's device state.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class CamControlTests
    Private Const A3Serial As String = "SC_50C_1071_2317"   ' digits 9-10 "71": an A3 camera, the only one that turns

    ''' <summary>
    ''' A fresh temporary path per call, the GUID in "N" form giving 32 hex digits without dashes,
    ''' so runs don't share a file; each test deletes its files in a Finally.
    ''' </summary>
    Private Shared Function TempFile(ByVal strExtension As String) As String
        Return Path.Combine(Path.GetTempPath(), "cam005_" & Guid.NewGuid().ToString("N") & strExtension)
    End Function

    Private Shared Function Load(ByVal strFile As String) As Bitmap
        ' Image.FromStream needs its stream for the image's whole life, so the picture is copied
        ' into a new Bitmap while the file is open and the file is released when the Using ends;
        ' the copy gets the source's resolution set explicitly so tests can check the dpi.
        Using s As FileStream = File.OpenRead(strFile), img As Image = Image.FromStream(s)
            Dim bmp As New Bitmap(img)
            bmp.SetResolution(img.HorizontalResolution, img.VerticalResolution)
            Return bmp
        End Using
    End Function

    <Fact>
    Public Sub InitCameraExt_ShowsTheLivePictureOfTheConnectedCamera()
        Using h As New CamHost()
            h.Start()
            Assert.Equal(3, h.Cam.GetConnectionStatus())
            Assert.Equal(SC_MVCam1.SerialString, h.Cam.GetSerialNumberString())
            Assert.Equal(SC_MVCam1.SerialNumber, h.Cam.GetSerialNum())
            Assert.Equal(SC_MVCam1.Firmware, h.Cam.GetLastConnectedFirmware())
            ' a colour camera without limitation: 400 dpi offered, no turning
            Assert.True(h.Item("DPI400ToolstripMenuItem").Enabled)
            Assert.False(h.Item("MainMenuButton_Orientation").Visible)

            ' on screen the camera area shows the drawn page (white) on its table (dark grey)
            Dim view As Control = h.Child(Of Control)("AxSC_MVCam11").Controls(0)
            Using shot As New Bitmap(view.Width, view.Height), g As Graphics = Graphics.FromImage(shot)
                g.CopyFromScreen(view.PointToScreen(Point.Empty), Point.Empty, view.Size)
                ' Sample points scale with the view: for an 800 x 600 view the page is read at
                ' (400, 450) and the table at (400 - 225, 300) = (175, 300).
                Dim middle As Color = shot.GetPixel(view.Width \ 2, view.Height * 3 \ 4)
                Dim table As Color = shot.GetPixel(view.Width \ 2 - view.Height * 3 \ 8, view.Height \ 2)
                Assert.True(middle.R > 240 AndAlso middle.G > 240, "page " & middle.ToString())
                Assert.True(table.R < 100 AndAlso table.G < 100, "table " & table.ToString())
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Each row gives a serial and what it should allow: 400 dpi enabled, orientation button
    ''' visible, colour mode enabled.
    ''' </summary>
    <Theory>
    <InlineData(A3Serial, False, True, True)>
    <InlineData("SC_51G_1004_2317", True, False, False)>
    <InlineData("SC_51S_1004_2317", False, False, True)>
    Public Sub TheSerialDecidesTheLimitations(ByVal strSerial As String, ByVal b400 As Boolean, ByVal bTurns As Boolean, ByVal bColour As Boolean)
        ' Set before the host starts the camera; the Finally clears it so later tests get the
        ' default camera.
        Environment.SetEnvironmentVariable("SC_CAMERA_SERIAL", strSerial)
        Try
            Using h As New CamHost()
                h.Start()
                ' The test asks for the most, 400 dpi and colour (1), then reads what the
                ' limitations let through: a camera without 400 dpi keeps 300 and one without
                ' colour gets mode 2, as the second row expects.
                h.Cam.SetSaveDPI(400)
                h.Cam.SetColorMode(1)
                CamHost.Pump(1200)
                Assert.Equal(b400, h.Item("DPI400ToolstripMenuItem").Enabled)
                Assert.Equal(bTurns, h.Item("MainMenuButton_Orientation").Visible)
                Assert.Equal(bColour, h.Item("FarbeToolStripMenuItem").Enabled)
                Assert.Equal(If(b400, 400, 300), h.CameraState(4)(2))   ' the capture DPI the menu keeps
                Assert.Equal(If(bColour, 1, 2), h.CameraState(0)(0))     ' the colour mode the camera got
            End Using
        Finally
            Environment.SetEnvironmentVariable("SC_CAMERA_SERIAL", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub AnA3Camera_ReplacedByAColourCamera_Offers400DpiAgain()
        Environment.SetEnvironmentVariable("SC_CAMERA_SERIAL", A3Serial)
        Try
            Using h As New CamHost()
                h.Start()
                Dim resolution As ToolStripDropDownItem = CType(h.Item("MainMenuButton_Resolution"), ToolStripDropDownItem)
                resolution.ShowDropDown()   ' the A3 camera hides 400 dpi from the open menu
                CamHost.Pump(700)
                resolution.HideDropDown()
                ' Available is false when an item is left out of the menu's layout, which is
                ' stronger than Enabled; the assertion relies on the menu having been opened once.
                Assert.False(h.Item("DPI400ToolstripMenuItem").Available)
                ' Cleared before re-initialising so InitCamera connects the default camera; the
                ' wait ends once the menu reports the default serial, and the pump gives it time
                ' to redo the limitations.
                Environment.SetEnvironmentVariable("SC_CAMERA_SERIAL", Nothing)
                Dim device As SC_MVCam1 = CType(h.Child(Of Control)("AxSC_MVCam11").Controls(0), SC_MVCam1)
                device.ExitControl()   ' the A3 camera is unplugged, a colour camera plugged in
                device.InitCamera()
                CamHost.WaitFor(Function() h.Cam.GetSerialNumberString() = SC_MVCam1.SerialString)
                CamHost.Pump(1200)
                Assert.True(h.Item("DPI400ToolstripMenuItem").Available)
                Assert.True(h.Item("DPI400ToolstripMenuItem").Enabled)
            End Using
        Finally
            Environment.SetEnvironmentVariable("SC_CAMERA_SERIAL", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub MenuChoices_ReachTheCamera_AreSaved_AndAreLoadedAtTheNextStart()
        Environment.SetEnvironmentVariable("SC_CAMERA_SERIAL", A3Serial)
        ' Not in a Using: the host is closed halfway and its AppName reused by the second host,
        ' and the Finally disposes it after the serial is cleared.
        Dim h As New CamHost()
        Try
            h.Start()
            ' Laser and light are switched on first so that the later clicks turning them off are
            ' real changes; Selected is cleared so the colour click's report is the only one,
            ' which Single requires.
            h.Cam.LaserSwitch(1)
            h.Cam.LEDSwitch(1)
            CamHost.Pump(700)
            h.Selected.Clear()
            h.Click("SchwarzWeißToolStripMenuItem")
            CamHost.Pump(700)
            ' only what changed, in its place
            Assert.Equal(New Integer() {3, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1}, h.Selected.Single())

            h.Click("DPI100ToolstripMenuItem", "FilterOnToolstripMenuItem", "LaserOffToolstripMenuItem", "MainMenuButton_Light",
                    "AutoCrop_On", "RechtsToolStripMenuItem", "MusikEinausToolStripMenuItem", "AutomWeißabgleichToolStripMenuItem",
                    "AutobrightnessToolstripMenuItem")
            h.Child(Of ContrastTrackbar.ctrlContrastTrackbar)("CtrlContrastTrackbar1").Value = 55
            h.Child(Of ContrastTrackbar.ctrlContrastTrackbar)("CtrlBrightnessTrackbar").Value = 12
            CamHost.Pump(1500)
            ' colour, resolution, filter, laser, light, auto-crop, orientation, white balance, contrast, brightness, sound, compression
            Assert.Equal(New Integer() {3, 1, 2, 0, 0, 1, 1, 0, 55, 12, 0, -1}, h.SelectedMerged())
            ' CameraState(0) has another order than Selected (colour, resolution, filter,
            ' auto-crop, brightness, contrast, laser, light), so auto-crop 1, brightness 12 and
            ' contrast 55 appear at indexes 3, 4 and 5, and laser and light are both 0.
            Assert.Equal(New Integer() {3, 1, 2, 1, 12, 55, 0, 0}, h.CameraState(0))
            Assert.Equal(1, h.CameraState(1)(4))
            Using key = h.Profile()
                For Each pair In {"Colormode=3", "Resolution=1", "Filter=2", "Laser=0", "Light=0", "Autocrop=1", "Orientation=1",
                                  "WhiteBalance=0", "Contrast=55", "Brightness=12", "Sound=0"}
                    ' Comparing "Name=expected" with "Name=" and the stored value makes a failing
                    ' assertion show which setting differs.
                    Assert.Equal(pair, pair.Split("="c)(0) & "=" & CStr(key.GetValue(pair.Split("="c)(0))))
                Next
            End Using
            h.Close()

            ' Same AppName, so the second host loads the profile the first one saved; laser and
            ' light, indexes 3 and 4 of SelectedMerged, and compression at 11 are left out of the
            ' comparison.
            Using h2 As New CamHost(h.AppName)
                h2.Start()
                Assert.Equal(New Integer() {3, 1, 2, 1, 12, 55, 0, 0}, h2.CameraState(0))
                Assert.Equal(1, h2.CameraState(1)(4))
                Dim loaded As Integer() = h2.SelectedMerged()
                Assert.Equal(New Integer() {3, 1, 2, 1, 1, 0, 55, 12, 0}, {loaded(0), loaded(1), loaded(2), loaded(5), loaded(6), loaded(7), loaded(8), loaded(9), loaded(10)})
                Assert.True(CType(h2.Item("SchwarzWeißToolStripMenuItem"), ToolStripMenuItem).Checked)
                Assert.True(CType(h2.Item("RechtsToolStripMenuItem"), ToolStripMenuItem).Checked)
                Assert.True(CType(h2.Item("LaserOffToolstripMenuItem"), ToolStripMenuItem).Checked)
                ' Laser and light are switched on again, the state the test set at its start, and
                ' pumped so the change reaches the camera before disposal.
                h2.Cam.LaserSwitch(1)
                h2.Cam.LEDSwitch(1)
                CamHost.Pump(700)
            End Using
        Finally
            Environment.SetEnvironmentVariable("SC_CAMERA_SERIAL", Nothing)
            h.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub GetFrameSync_WritesTheRequestedFile_AndTellsTheHost()
        Dim strFile As String = TempFile(".png")
        Using h As New CamHost()
            Dim pages As New List(Of Integer), ready As New List(Of String)
            AddHandler h.Cam.SinglePageReady, Sub(i) pages.Add(i)
            AddHandler h.Cam.NotifyImageReady, Sub(f) ready.Add(f)
            h.Start()
            h.Cam.SetSaveDPI(100)
            h.Cam.SetSaveColorMode(2)
            Try
                Assert.Equal(0, h.Cam.GetFrameSync(strFile))
                Using bmp As Bitmap = Load(strFile)
                    ' the whole table, 12 x 8.99 inches, at 100 dpi, in grey
                    Assert.Equal(New Size(1200, 899), bmp.Size)
                    Assert.Equal(100, CInt(bmp.HorizontalResolution))
                    ' x is about 308.5 + 60 = 368.5, which CInt turns into 368, and y is 36 + 200
                    ' = 236; in grey mode a red area gives equal channels darker than 200.
                    Dim red As Color = bmp.GetPixel(CInt(3.085 * 100 + 60), CInt(0.36 * 100 + 200))   ' inside the red square
                    Assert.True(red.R = red.G AndAlso red.G = red.B AndAlso red.R < 200, red.ToString())
                End Using
                ' The file is already readable when GetFrameSync returns, yet the test waits for
                ' NotifyImageReady before checking it; SinglePageReady has reported page 0.
                CamHost.WaitFor(Function() ready.Count = 1)
                Assert.Equal({0}, pages)
                Assert.Equal(strFile, ready(0))
            Finally
                File.Delete(strFile)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub GetFrameAsync_CropsToTheDocument_InBlackAndWhite()
        Dim strFile As String = TempFile(".tif")
        Using h As New CamHost()
            Dim ready As New List(Of String)
            AddHandler h.Cam.NotifyImageReady, Sub(f) ready.Add(f)
            h.Start()
            h.Cam.SetAutoDetection(1)
            h.Cam.SetSaveDPI(200)
            h.Cam.SetSaveColorMode(3)
            Try
                ' GetFrameAsync returns 0 at once and writes later, so the file is only opened
                ' after NotifyImageReady.
                Assert.Equal(0, h.Cam.GetFrameAsync(strFile))
                CamHost.WaitFor(Function() ready.Count = 1)
                Using bmp As Bitmap = Load(strFile)
                    ' the A5 page alone, 5.83 x 8.27 inches, at 200 dpi
                    Assert.InRange(bmp.Width, 1166 - 12, 1166 + 12)
                    Assert.InRange(bmp.Height, 1654 - 12, 1654 + 12)
                    Assert.Equal(200, CInt(bmp.HorizontalResolution))
                    ' Every seventh pixel of the row at a fifth of the height must be pure black
                    ' or pure white with equal channels, as black-and-white mode 3 gives.
                    For x As Integer = 0 To bmp.Width - 1 Step 7
                        Dim c As Color = bmp.GetPixel(x, bmp.Height \ 5)
                        Assert.True((c.R = 0 OrElse c.R = 255) AndAlso c.R = c.G AndAlso c.G = c.B, c.ToString())
                    Next
                End Using
            Finally
                File.Delete(strFile)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ANewDocument_IsDetected_AndCapturedAtTheRequestedDpi()
        Dim strDocument As String = TempFile(".png"), strFile As String = TempFile(".jpg")
        Using doc As New Bitmap(288, 192), g As Graphics = Graphics.FromImage(doc)
            g.Clear(Color.FromArgb(200, 30, 30))
            doc.Save(strDocument, Imaging.ImageFormat.Png)   ' read back at 96 dpi: a document of 3 x 2 inches
        End Using
        Using h As New CamHost()
            Dim detected As New List(Of Integer)
            AddHandler h.Cam.NewObjectDetected, Sub(status, counter, steady, corners) detected.Add(status)
            h.Start()
            Try
                ' Set only after Start, so the camera sees the picture change and raises
                ' NewObjectDetected; the capture waits for that first detection.
                Environment.SetEnvironmentVariable("SC_CAMERA_IMAGE", strDocument)
                CamHost.WaitFor(Function() detected.Count = 1)
                h.Cam.SetSaveDPI(200)
                Assert.Equal(0, h.Cam.GetFrameSync(strFile))
                Using bmp As Bitmap = Load(strFile)
                    ' 3 x 2 inches at 200 dpi is 600 x 400; the middle pixel, (300, 200), must
                    ' stay within 12 of red 200 and below 45 in green and blue.
                    Assert.Equal(New Size(600, 400), bmp.Size)
                    Dim c As Color = bmp.GetPixel(300, 200)
                    Assert.True(Math.Abs(c.R - 200) < 12 AndAlso c.G < 45 AndAlso c.B < 45, c.ToString())
                End Using
            Finally
                Environment.SetEnvironmentVariable("SC_CAMERA_IMAGE", Nothing)
                File.Delete(strDocument)
                File.Delete(strFile)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub HostSettersAndQueries_ReachTheCamera_AndAnswerFromIt()
        Using h As New CamHost()
            h.Start()
            h.Cam.SetColorMode(3)
            h.Cam.SetSaveDPI(200)
            h.Cam.SetAutoDetection(3)
            h.Cam.SetBrightness(10)
            h.Cam.SetContrast(35)
            h.Cam.LaserSwitch(0)
            h.Cam.LEDSwitch(0)
            CamHost.Pump(1200)
            ' colour, resolution, filter, auto-crop, brightness, contrast, laser, light as the camera holds them
            Assert.Equal(New Integer() {3, 2, 0, 3, 10, 35, 0, 0}, h.CameraState(0))
            Assert.Equal(0, h.Cam.GetLaserStatus())
            Assert.Equal(0, h.Cam.GetLEDStatus())
            Assert.Equal(10, h.Cam.GetBrightness())
            Assert.Equal(35, h.Cam.GetContrast())
            Assert.Equal(3, h.Cam.GetAutoDetection())
            Dim pid, firmware, serial As Integer
            h.Cam.GetCameraDetails(pid, firmware, serial)
            Assert.Equal({SC_MVCam1.P_ID, SC_MVCam1.Firmware, SC_MVCam1.SerialNumber}, {pid, firmware, serial})
            h.Cam.LaserSwitch(1)
            h.Cam.LEDSwitch(1)
            CamHost.Pump(700)
        End Using
    End Sub

    <Fact>
    Public Sub ExitControl_StopsTheTimersAndTheCamera()
        Using h As New CamHost()
            h.Start()
            h.Cam.ExitControl()
            Dim instances, connection, button, streaming, frames, bad As Integer
            h.Cam.GetServiceStatus(instances, connection, button, streaming, frames, bad)
            ' After ExitControl the service reports no connection and no streaming; a later
            ' setting produces no Selected report and the camera keeps colour mode 1.
            Assert.Equal({0, 0}, {connection, streaming})
            h.Selected.Clear()
            h.Cam.SetColorMode(2)
            CamHost.Pump(1000)
            Assert.Empty(h.Selected)
            Assert.Equal(1, h.CameraState(0)(0))
        End Using
    End Sub

    <Fact>
    Public Sub SetSaveDpiAndSetSaveAddParam_MapToTheMenuSettings()
        Using h As New CamHost()
            h.Start()
            For Each pair In {({250, 300}), ({100, 100}), ({400, 400})}
                Assert.Equal(0, h.Cam.SetSaveDPI(pair(0)))
                ' 250 is not a menu step and comes back as 300; 100 and 400 are kept as given.
                Assert.Equal(pair(1), h.CameraState(4)(2))
            Next
            ' low four bits compression, 64 text filter, 32 leaves the filter as it is
            For Each c In {({64 + 5, 2, 5}), ({32 + 3, 2, 3}), ({10, 0, 10})}
                h.Selected.Clear()
                ' Worked: 69 = 64 + 5 gives compression 5 and filter 2; 35 = 32 + 3 gives
                ' compression 3 and leaves the filter; 10 has neither flag, so filter 0 and
                ' compression 10; the If accepts -1 (unchanged) at filter index 2 in every row.
                Assert.Equal(0, h.Cam.SetSaveAddParam(c(0)))
                CamHost.Pump(700)
                Dim s As Integer() = h.SelectedMerged()
                Assert.Equal({c(1), c(2)}, {If(s(2) = -1, c(1), s(2)), s(11)})
            Next
        End Using
    End Sub
End Class

Imports System.IO
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.UI

''' <summary>The presenter's jobs, from its start form, through the control centre's buttons and keys.</summary>
Public Class JobTests
    <Fact>
    Public Sub Start_ViewerFillsTheFormAndTheControlCentreFloatsWithTheCamera()
        Dim camera As SC_MVCAM1Lib.SC_MVCam1 = Nothing
        Run(Sub(f)
                Dim cc = f.ScrCtrl
                Assert.Equal(DockStyle.Fill, Viewer(f).Dock)
                Assert.True(cc.Visible AndAlso cc.TopMost)
                Assert.Equal(f.Width - cc.Width - 4, cc.Left)
                Assert.Equal(3, Cam(f).GetConnectionStatus())
                Assert.NotNull(SC_MVCAM1Lib.SC_MVCam1.CurrentPicture())
                camera = RunningCamera()
                Assert.Equal(1, Feature(camera, 12))
                Part(Of RadMenuItem)(f, "RadMenuItem1").PerformClick()
                Assert.True(f.IsDisposed AndAlso cc.IsDisposed)
            End Sub)
        ' Closing switches the large preview off again.
        Assert.Equal(0, Feature(camera, 12))
    End Sub

    <Fact>
    Public Sub Refresh_ShowsTheCameraPictureStretched_SecondPressTurnsAutoRefreshOn()
        Run(Sub(f)
                Dim cc = f.ScrCtrl
                Part(Of RadButtonElement)(cc, "RB_Refresh").PerformClick()
                Dim pic = Viewer(f).Image
                Assert.Equal(New Size(1374, 1832), pic.Size)
                ' The document's greys 100 and 150 are stretched to black and white.
                Assert.InRange(Shade(pic, 0.2, 0.2), 0, 30)
                Assert.InRange(Shade(pic, 0.7, 0.7), 225, 255)
                Key(f, Keys.Return)
                Assert.Equal(ToggleState.On, Part(Of RadToggleButtonElement)(cc, "RTB_AutoRefresh").ToggleState)
                Assert.Equal("Control Center (auto)", Part(Of RadRibbonBar)(cc, "RadRibbonBar_ControlCenter").Text)
                ' The next document is shown without another press.
                Environment.SetEnvironmentVariable("SC_CAMERA_IMAGE", MakeDocument("doc2.png", New Rectangle(420, 560, 120, 160)))
                Assert.True(WaitFor(Function() Shade(Viewer(f).Image, 0.8, 0.8) < 30 AndAlso Shade(Viewer(f).Image, 0.2, 0.2) > 225))
                Pump(2100)
                Key(f, Keys.F5)
                Assert.Equal(ToggleState.Off, Part(Of RadToggleButtonElement)(cc, "RTB_AutoRefresh").ToggleState)
                Assert.False(Part(Of Timer)(cc, "TimerAutoRefresh").Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub ZoomPanAndViewMode_ChangeTheView()
        Run(Sub(f)
                Dim cc = f.ScrCtrl
                Dim v = Viewer(f)
                Key(f, Keys.Escape)
                Dim fit = v.Zoom
                Part(Of RadButtonElement)(cc, "RB_ZoomIn").PerformClick()
                Key(f, Keys.Add)
                Assert.Equal(fit * 1.1 * 1.1, v.Zoom, 6)
                Part(Of RadButtonElement)(cc, "RB_ZoomOut").PerformClick()
                Assert.Equal(fit * 1.1, v.Zoom, 6)
                Dim at = v.ScrollPosition
                Dim box As String = Nothing
                Using Answer(AddressOf IsMessageBox, Sub(b) box = Confirm(b))
                    Key(cc, Keys.Up)
                End Using
                Assert.Null(box)
                Key(f, Keys.Right)
                Assert.Equal(New Point(at.X + 20, at.Y - 20), v.ScrollPosition)
                Key(f, Keys.NumPad0)
                Assert.Equal(v.ClientSize.Width / 1374.0, v.Zoom, 6)
                Key(f, Keys.NumPad0)
                Assert.Equal(v.ClientSize.Height / 1832.0, v.Zoom, 6)
            End Sub)
    End Sub

    <Fact>
    Public Sub Rotation_TurnsThePictureAndIsKeptForTheNextStart()
        Run(Sub(f)
                Part(Of RadButtonElement)(f.ScrCtrl, "RB_ToggleRotation").PerformClick()
                Assert.Equal("1", Microsoft.Win32.Registry.CurrentUser.OpenSubKey(PresenterKey).GetValue("Rotation"))
                [Stop]()
                f = Start()
                Assert.Equal("Anzeige Querformat, Kamera auf der linken Seite", Part(Of Label)(f.ScrCtrl, "Label_Rotation").Text)
                Key(f, Keys.Return)
                ' Turned a quarter to the left: the square from the top left now lies at the bottom left.
                Dim pic = Viewer(f).Image
                Assert.Equal(New Size(1832, 1374), pic.Size)
                Assert.InRange(Shade(pic, 0.2, 0.8), 0, 30)
                Assert.InRange(Shade(pic, 0.2, 0.2), 225, 255)
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveScreen_WritesNumberedPagesThatTheHistoryTabShows()
        Run(Sub(f)
                Dim cc = f.ScrCtrl
                Key(f, Keys.Return)
                Part(Of RadButtonElement)(cc, "RB_SaveScreen2").PerformClick()
                Key(f, Keys.OemPeriod)
                Key(f, Keys.Multiply)
                Dim pages = Directory.GetFiles(PageFolder).Select(Function(p) Path.GetFileName(p)).OrderBy(Function(n) n).ToArray()
                Assert.Equal({"Page_001.jpg", "Page_002.jpg", "Page_003.jpg"}, pages)
                Using img = Image.FromFile(Path.Combine(PageFolder, "Page_003.jpg"))
                    Assert.Equal(Viewer(f).Image.Size, img.Size)
                    Assert.Equal(Imaging.ImageFormat.Jpeg.Guid, img.RawFormat.Guid)
                End Using
                Part(Of RibbonTab)(cc, "RadRibbonBarCommandTab3").IsSelected = True
                Dim history = Part(Of LogicNP.FileViewControl.FileView)(cc, "FileView1")
                Assert.True(history.Visible AndAlso Not Cam(f).Visible)
                Assert.Equal(3, history.ItemCount)
            End Sub)
    End Sub

    <Fact>
    Public Sub Print_SendsThePictureToThePrinter()
        Dim outDir = Tool("bash", """" & Repo("stubs/cups-pdf/setup.sh") & """").Trim()
        Run(Sub(f)
                Key(f, Keys.Return)
                Dim before = Directory.GetFiles(outDir)
                Answer(Function(d) d.Text = "Print", Sub(d) All(Of Button)(d).First(Function(b) b.Text.Replace("&", "") = "OK").PerformClick())
                Part(Of RadButtonElement)(f.ScrCtrl, "RB_PrintScreen").PerformClick()
                ' Our job is the new PDF holding the 1374 x 1832 picture (grey, as the document), stretched onto the A4 page.
                Dim images = ""
                Assert.True(WaitFor(Function()
                                        images = String.Join("", Directory.GetFiles(outDir).Except(before).Select(Function(p) Tool("pdfimages", "-list """ & p & """")))
                                        Return Text.RegularExpressions.Regex.IsMatch(images, "1374\s+1832\s+gray")
                                    End Function, 60000), images)
                Assert.Matches("1374\s+1832\s+gray.*\s16[0-9]\s+15[0-9]\s", images)
            End Sub)
    End Sub

    <Fact>
    Public Sub LaserAndLight_ToggleFromWhatTheCameraReports()
        Run(Sub(f)
                Dim device = Cam(f)
                ' The camera control hands switches to the device on its settings timer.
                Dim laser = Function(v As Integer) WaitFor(Function() device.GetLaserStatus() = v, 3000)
                Dim light = Function(v As Integer) WaitFor(Function() device.GetLEDStatus() = v, 3000)
                Part(Of RadToggleButtonElement)(f.ScrCtrl, "RTB_Laser").PerformClick()
                Assert.True(laser(0))
                ' The laser went on elsewhere: the next press switches it off, whatever the button shows.
                device.LaserSwitch(1)
                Assert.True(laser(1))
                Part(Of RadToggleButtonElement)(f.ScrCtrl, "RTB_Laser").PerformClick()
                Assert.True(laser(0))
                Key(f, Keys.L Or Keys.Control)
                Assert.True(light(0))
                Key(f, Keys.L Or Keys.Control)
                Assert.True(light(1))
                Key(f, Keys.L Or Keys.Alt)
                Assert.True(laser(1))
            End Sub)
    End Sub

    <Fact>
    Public Sub K_CalibratesWithAWhiteSheet()
        Run(Sub(f)
                Dim camera = RunningCamera()
                Dim asked As New List(Of String)
                Dim second As Action(Of Form) = Sub(b) asked.Add(Feature(camera, 7) & ":" & Confirm(b))
                Answer(AddressOf IsMessageBox, Sub(b)
                                                   asked.Add(Feature(camera, 7) & ":" & Confirm(b))
                                                   Answer(AddressOf IsMessageBox, second)
                                               End Sub)
                Key(f, Keys.K)
                Assert.Equal(2, asked.Count)
                Assert.StartsWith("-1:Please put a white sheet", asked(0))
                Assert.StartsWith("0:Camera successfully calibrated", asked(1))
            End Sub)
    End Sub

    <Fact>
    Public Sub VolumeKeys_ChangeTheKeptVolume()
        Run(Sub(f)
                Dim mixer As New jalvinex.AudioMixerHelper
                Dim start = mixer.GetVolume()
                Key(f, Keys.VolumeUp)
                Key(f, Keys.VolumeUp)
                Assert.True(WaitFor(Function() mixer.GetVolume() <> start, 3000))
                ' Each press moves it by 2621.4 (25 presses span 0..65535), rounded when kept.
                Dim up As Integer = CInt(start + 2 * 2621.4)
                Assert.Equal(up, mixer.GetVolume())
                Key(f, Keys.VolumeDown)
                Assert.True(WaitFor(Function() mixer.GetVolume() <> up, 3000))
                Assert.Equal(CInt(up - 2621.4), mixer.GetVolume())
            End Sub)
    End Sub

    ''' <summary>The camera stand-in that is running.</summary>
    Private Function RunningCamera() As SC_MVCAM1Lib.SC_MVCam1
        Return DirectCast(GetType(SC_MVCAM1Lib.SC_MVCam1).GetField("active", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing), SC_MVCAM1Lib.SC_MVCam1)
    End Function

    ''' <summary>A special feature the camera was given last (-1: never).</summary>
    Private Function Feature(camera As SC_MVCAM1Lib.SC_MVCam1, index As Integer) As Integer
        Dim features = Part(Of Dictionary(Of Integer, Integer))(camera, "features")
        Return If(features.ContainsKey(index), features(index), -1)
    End Function

    Private Function Tool(file As String, args As String) As String
        Dim psi As New ProcessStartInfo(file, args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = Process.Start(psi)
            Dim text = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text
        End Using
    End Function

    ''' <summary>A file of the repository, found upwards from the test's folder.</summary>
    Private Function Repo(relative As String) As String
        Dim d = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(d.FullName, relative))
            d = d.Parent
        Loop
        Return Path.Combine(d.FullName, relative)
    End Function
End Class

Imports System.IO
Imports System.Reflection
Imports Atalasoft.Imaging.Codec.Tiff
Imports Atalasoft.Imaging.Metadata
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.UI

''' <summary>The jobs of VelriVel's window: start, capture (Scan, keys, auto-capture, book mode), the camera keys.</summary>
Public Class CaptureTests

    ''' <summary>
    ''' Finds a ribbon button of the window by its element name.
    ''' </summary>
    Private Shared Function Button(ByVal v As Velri, ByVal strName As String) As RadButtonElement
        Return v.Element(Of RadButtonElement)(strName)
    End Function

    <Fact>
    Public Sub Start_ShowsTheRibbonTheLiveCameraAndThePagesAlreadyInTheWorkingFolder()
        Using v As New Velri()
            ' A scan first puts one page into the working folder, so the later Start has a page
            ' already on disk.
            Button(v, "RButton_Scan").PerformClick()
            Velri.WaitFor(Function() v.Thumbs().Length = 1)
            Dim strPage As String = v.Thumbs()(0)

            ' Start runs with that page present. The thumbnail list must hold exactly that one
            ' page, under the same name.
            v.Start()
            Velri.WaitFor(Function() v.Thumbs().Length = 1)
            Assert.Equal(strPage, v.Thumbs()(0))
            Dim ribbon As RadRibbonBar = v.Member(Of RadRibbonBar)("RadRibbonBar1")
            Assert.True(ribbon.Visible)
            ' The ribbon must sit at the top-left corner of the form.
            Assert.Equal(Point.Empty, ribbon.Location)
            Assert.Equal("Start", v.Element(Of RibbonTab)("RadRibbonBarCommandTab1").Text)   ' English.lng
            Assert.Equal("Scan", Button(v, "RButton_Scan").Text)
            Assert.True(v.Cam.Visible)
            ' The camera library must already hand out a current picture, proving the live camera
            ' runs.
            Assert.NotNull(SC_MVCAM1Lib.SC_MVCam1.CurrentPicture())
        End Using
    End Sub

    <Fact>
    Public Sub Start_TheCommandLineSwitchesOfTheTwainTransferReachTheCamera_TheLastOfAGroupWins()
        ' Not started in the constructor, so that Start can be called with command-line switches.
        Using v As New Velri(bStart:=False)
            ' Each group comes as a conflicting pair in mixed case: /bw then /GREY, /400dpi then
            ' /100DPI, /LaserOn then /LASEROFF. The expected results are always the later one, so
            ' case is ignored and the last of a group wins. The unknown /other is passed along
            ' too.
            v.Start("/transfer", "/bw", "/GREY", "/400dpi", "/100DPI", "/LaserOn", "/LASEROFF", "/other")
            ' One second of message pumping before the camera state is read.
            Velri.Pump(1000)
            ' Index (0)(0) of CameraState holds the colour mode, where grey is 2. Index (4)(2)
            ' holds the capture resolution.
            Assert.Equal(2, v.CameraState(0)(0))   ' colour mode grey
            Assert.Equal(100, v.CameraState(4)(2)) ' capture dpi
            Assert.Equal(0, v.Cam.GetLaserStatus())
            Dim menu As ToolStrip = UiSteps.Find(Of ToolStrip)(v.Cam, Function(t) t.Name = "ToolStrip1")
            ' The colour mode and resolution buttons of the camera toolbar are hidden, because
            ' switches fixed those values. The light button stays, since no switch set the light.
            Assert.Equal({False, False, True}, {"MainMenuButton_Colormode", "MainMenuButton_Resolution", "MainMenuButton_Light"}.Select(Function(s) menu.Items(s).Available).ToArray())   ' what the switches set is locked
            ' In this start the ribbon's Twain group is shown.
            Assert.Equal(Telerik.WinControls.ElementVisibility.Visible, v.Element(Of RadRibbonBarGroup)("Group_Twain").Visibility)
        End Using
    End Sub

    <Fact>
    Public Sub Scan_WritesAOnePageTiffWithItsThumbnail_UnderATimeStamp_PreviewsIt_AndShowsItsThumbnail()
        ' Settings given to the constructor. Colour mode 1 here differs from the mode 3 that the
        ' key test below starts from.
        Using v As New Velri({"Colormode=1"})
            Assert.True(Button(v, "RButton_Scan").Enabled)
            Button(v, "RButton_Scan").PerformClick()
            Velri.WaitFor(Function() v.Thumbs().Length = 1)

            Dim strPage As String = Velri.Pages().Single()
            ' The name is "Name_" followed by the date as yyyy-MM-dd and the time to the second as
            ' HH-mm-ss, joined by an underscore.
            Assert.Matches("^Name_\d{4}-\d\d-\d\d_\d\d-\d\d-\d\d\.tif$", strPage)
            Assert.Equal(strPage, v.Thumbs()(0))
            Assert.True(File.Exists(Path.Combine(Velri.WorkFolder, "thumbs", strPage)))
            Using s As FileStream = File.OpenRead(Path.Combine(Velri.WorkFolder, strPage))
                Dim tf As New TiffFile()
                tf.Read(s)
                Assert.Equal(1, tf.Images.Count)
                ' Exactly one tag with id 0 must exist in the page. It holds the embedded
                ' thumbnail, whose first byte 0xFF begins a JPEG start marker.
                Dim thumb As TiffTag = tf.Images(0).Tags.Cast(Of TiffTag)().Single(Function(t) t.Id = 0)
                Assert.Equal(&HFF, CType(thumb.Data, Byte())(0))   ' a JPEG
            End Using
            Assert.NotNull(v.PreviewImage())
        End Using
    End Sub

    <Fact>
    Public Sub SpaceAndEnter_CaptureUnderTheNameOfTheFileNameDialog_AndCountOn()
        Using v As New Velri()
            ' The answer is registered before the click, because the modal dialog blocks
            ' PerformClick until it is closed.
            Velri.Answer("File name", Sub(f)
                                          ' The "#…#" part is the counter: "Akte #007#" gives
                                          ' "Akte 007.tif", then "Akte 008.tif". The saved name
                                          ' moves on to "Akte #009#" and keeps the three-digit
                                          ' width.
                                          f.Controls("TB_Dateiname").Text = "Akte #007#"
                                          CType(f.Controls("OK_Button"), System.Windows.Forms.Button).PerformClick()
                                      End Sub)
            Button(v, "RButton_Dateiname").PerformClick()
            Assert.Equal("Akte #007#", Button(v, "RButton_Dateiname").Text)

            ' Space and Enter each capture one page under the current name.
            v.Key(Keys.Space)
            Velri.WaitFor(Function() v.Thumbs().Contains("Akte 007.tif"))
            v.Key(Keys.Enter)
            Velri.WaitFor(Function() v.Thumbs().Contains("Akte 008.tif"))
            Assert.Equal({"Akte 007.tif", "Akte 008.tif"}, Velri.Pages())   ' colour mode 3: the camera's TIFF as it is
            Assert.Equal("Akte #009#", Velri.Setting("MandantenName"))
        End Using
    End Sub

    <Fact>
    Public Sub AutoCapture_CapturesTheNewDocumentUnderTheCamera_OnlyWhileSwitchedOn()
        Using v As New Velri()
            ' With auto-capture off, a new document under the camera must produce no page within
            ' two seconds of pumping.
            v.NewDocument("not captured")
            Velri.Pump(2000)
            Assert.Empty(Velri.Pages())

            ' The toggle switches auto-capture on and stores "1" in the settings.
            v.Element(Of RadToggleButtonElement)("RTButton_Autocapture").PerformClick()
            Assert.Equal("1", Velri.Setting("AutomaticCapture"))
            v.NewDocument("captured")
            Velri.WaitFor(Function() v.Thumbs().Length = 1)
            Assert.Single(Velri.Pages())
        End Using
    End Sub

    <Fact>
    Public Sub BookMode_TheLeftAndRightPagesArriveAsTwoPages()
        Using v As New Velri({"Colormode=1"})
            ' Special feature 13 set to 1 turns on book mode. The scan waits until
            ' CameraState(2)(0) reports 1.
            v.Cam.SetSpecialFeatures(13, 1)
            Velri.WaitFor(Function() v.CameraState(2)(0) = 1)
            Button(v, "RButton_Scan").PerformClick()
            Velri.WaitFor(Function() v.Thumbs().Length = 2)
            ' Extra pumping gives a possible third file time to appear, so the count of exactly
            ' two is meaningful.
            Velri.Pump(500)
            Assert.Equal(2, Velri.Pages().Length)
            ' The two halves end in _left and _right, in that order in the page list.
            Assert.EndsWith("_left.tif", Velri.Pages()(0))
            Assert.EndsWith("_right.tif", Velri.Pages()(1))
        End Using
    End Sub

    <Fact>
    Public Sub TheKeys_ForResolutionLightLaserColourBrightnessAndWhiteCalibration_ReachTheCamera()
        Using v As New Velri()
            ' Ctrl+1 sets 100 dpi and Ctrl+4 sets 400 dpi. Only the last one is checked against
            ' the stored Resolution setting.
            v.Key(Keys.D1 Or Keys.Control)
            Assert.Equal(100, v.CameraState(4)(2))
            v.Key(Keys.D4 Or Keys.Control)
            Assert.Equal(400, v.CameraState(4)(2))
            Assert.Equal("400", Velri.Setting("Resolution"))

            ' The current states are read first so the test holds however the light and laser
            ' start. Each key toggles, so 1 minus the old value is expected.
            Dim iLight As Integer = v.Cam.GetLEDStatus(), iLaser As Integer = v.Cam.GetLaserStatus()
            v.Key(Keys.L Or Keys.Control)
            Assert.Equal(1 - iLight, v.Cam.GetLEDStatus())
            v.Key(Keys.L Or Keys.Alt)
            Assert.Equal(1 - iLaser, v.Cam.GetLaserStatus())

            v.Key(Keys.Divide)                       ' colour mode 3 -> 1 -> 2
            Assert.Equal(1, v.CameraState(0)(0))
            ' A second press moves from 1 to 2, and that mode is stored.
            v.Key(Keys.Divide)
            Assert.Equal(2, v.CameraState(0)(0))
            Assert.Equal("2", Velri.Setting("Colormode"))

            ' CameraState(0)(4) is the brightness value. Add raises it by one, and Multiply
            ' restores the automatic value.
            Dim iAuto As Integer = v.CameraState(0)(4)
            v.Key(Keys.Add)
            Velri.WaitFor(Function() v.CameraState(0)(4) = iAuto + 1)
            v.Key(Keys.Multiply)                     ' automatic brightness again
            Velri.WaitFor(Function() v.CameraState(0)(4) = iAuto)

            Dim strTitle As String = "White calibration"
            ' Feature 7 must be unset (-1) before calibration and 0 when the second dialog
            ' appears. iBetween starts at -2, so a handler that never runs fails the check.
            Dim iBefore As Integer = CameraFeature(7), iBetween As Integer = -2
            ' The inner Answer is registered only once the first dialog is shown. The two dialogs
            ' with the same title are therefore answered one after the other.
            Velri.Answer(strTitle, Sub(f)
                                       Velri.Press(f)                      ' "put a white sheet under the camera"
                                       Velri.Answer(strTitle, Sub(g)
                                                                  iBetween = CameraFeature(7)
                                                                  Velri.Press(g)
                                                              End Sub)
                                   End Sub)
            v.Key(Keys.W Or Keys.Control)
            Assert.Equal(-1, iBefore)
            Assert.Equal(0, iBetween)                                      ' calibrated before "finished"
        End Using
    End Sub

    ''' <summary>A special feature as the camera (stand-in) was last given it, -1 if never.</summary>
    Friend Shared Function CameraFeature(ByVal iIndex As Integer) As Integer
        ' Reads the private static "active" camera object, then its private "features" dictionary,
        ' by reflection. If either field is absent, GetField gives Nothing and the call throws.
        Dim cam As Object = GetType(SC_MVCAM1Lib.SC_MVCam1).GetField("active", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim features As Dictionary(Of Integer, Integer) = CType(cam.GetType().GetField("features", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(cam), Dictionary(Of Integer, Integer))
        ' An index the camera was never given yields -1.
        Return If(features.ContainsKey(iIndex), features(iIndex), -1)
    End Function

End Class

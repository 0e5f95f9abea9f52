Imports System.IO
Imports SC_MVCAM1Lib

' One WinForms host at a time: the tests share the display and the camera's device state.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class SceyeformTests

    <Fact>
    Public Sub Start_ShowsTheLivePictureWithTheCameraMenu_SetAsLoadSays()
        ' A 600 x 800 page filled with a strong red is written to a unique temporary PNG;
        ' SC_CAMERA_IMAGE is set before the Monitor starts the form, so the first live picture
        ' already shows it.
        Dim strDocument As String = Path.Combine(Path.GetTempPath(), "doc003_" & Guid.NewGuid().ToString("N") & ".png")
        Using doc As New Bitmap(600, 800), g As Graphics = Graphics.FromImage(doc)
            g.Clear(Color.FromArgb(200, 30, 30))
            doc.Save(strDocument, Imaging.ImageFormat.Png)
        End Using
        Environment.SetEnvironmentVariable("SC_CAMERA_IMAGE", strDocument)
        Try
            Using m As New Monitor()
                For iRun As Integer = 1 To 2   ' the second start reads the settings the first one saved
                    If iRun = 2 Then m.Restart()
                    Assert.Equal(1, m.StillConnected())
                    Assert.True(m.Cam.Controls.Find("ToolStrip1", True)(0).Visible)
                    ' colour, auto-crop off, contrast 0, laser on; brightness automatic
                    Dim state As Integer() = m.CameraState()
                    ' The four indexes follow CameraState's order (colour, resolution, filter,
                    ' auto-crop, brightness, contrast, laser, light); brightness, index 4, is left
                    ' out here and is checked through the menu's check mark instead.
                    Assert.Equal({1, 0, 0, 1}, {state(0), state(3), state(5), state(6)})
                    Assert.True(m.MenuItem("AutobrightnessToolstripMenuItem").Checked)

                    ' the live view shows the document
                    Dim view As Control = m.Ocx.Controls.Find("AxSC_MVCam11", True)(0).Controls(0)
                    Using shot As New Bitmap(view.Width, view.Height), g As Graphics = Graphics.FromImage(shot)
                        g.CopyFromScreen(view.PointToScreen(Point.Empty), Point.Empty, view.Size)
                        ' Only the pixel in the middle of the live view is sampled; CopyFromScreen
                        ' reads the real screen, so the form has to be shown and uncovered.
                        Dim middle As Color = shot.GetPixel(view.Width \ 2, view.Height \ 2)
                        Assert.True(middle.R > 150 AndAlso middle.G < 80 AndAlso middle.B < 80, middle.ToString())
                    End Using
                Next
            End Using
        Finally
            ' Runs even when an assertion fails, so later tests get the default picture and no
            ' file is left behind.
            Environment.SetEnvironmentVariable("SC_CAMERA_IMAGE", Nothing)
            File.Delete(strDocument)
        End Try
    End Sub

    <Fact>
    Public Sub MinusAndPlus_StepTheBrightnessTheCameraReports_AutoSetsItAutomatic()
        Using m As New Monitor()
            ' The brightness read while automatic is the baseline: plus gives base + 1 and unticks
            ' automatic, two minus steps give base - 1, and Auto returns to the base, e.g. 8, 9,
            ' 7, 8.
            Dim iAuto As Integer = m.Ocx.GetBrightness()
            m.Click("Commandplus")
            Assert.Equal(iAuto + 1, m.Ocx.GetBrightness())
            Assert.Equal(iAuto + 1, m.CameraState()(4))
            Assert.False(m.MenuItem("AutobrightnessToolstripMenuItem").Checked)
            m.Click("CommandMinus")
            m.Click("CommandMinus")
            Assert.Equal(iAuto - 1, m.CameraState()(4))
            m.Click("CommandAuto")
            Assert.True(m.MenuItem("AutobrightnessToolstripMenuItem").Checked)
            Assert.Equal(iAuto, m.CameraState()(4))
        End Using
    End Sub

    <Fact>
    Public Sub Closing_StopsTheLivePictureAndExitsTheCamera()
        Using m As New Monitor()
            Dim events As New List(Of String)
            AddHandler m.Cam.LiveStreamOff, Sub() events.Add("LiveStreamOff")
            AddHandler m.Cam.CamClosed, Sub() events.Add("CamClosed")
            Assert.NotNull(SC_MVCam1.CurrentPicture())
            m.Form.Close()
            ' The events are collected after Close returns, so the test waits for both before
            ' checking that the live view stops before the camera closes.
            CamHost.WaitFor(Function() events.Count = 2)
            Assert.Equal({"LiveStreamOff", "CamClosed"}, events)
            Assert.Null(SC_MVCam1.CurrentPicture())
            ' Close disposes the shown form; Monitor's Dispose then skips closing it again.
            Assert.True(m.Form.IsDisposed)
        End Using
    End Sub
End Class

Imports System.IO
Imports Telerik.WinControls
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.UI

''' <summary>The presenter's jobs, from its start form, through the control centre's buttons and keys.</summary>
Public Class JobTests
    ''' <summary>
    ''' Closing through the menu item must dispose both forms and set feature 12 back to 0, which is
    ''' checked after Run has returned.
    ''' </summary>
    <Fact>
    Public Sub Start_ViewerFillsTheFormAndTheControlCentreFloatsWithTheCamera()
        Dim camera As SC_MVCAM1Lib.SC_MVCam1 = Nothing
        Run(Sub(f)
                Dim cc = f.ScrCtrl
                Assert.Equal(DockStyle.Fill, Viewer(f).Dock)
                Assert.True(cc.Visible AndAlso cc.TopMost)
                ' The control centre floats at the form's right edge, with its right side 4 pixels
                ' in from the form's outer width.
                Assert.Equal(f.Width - cc.Width - 4, cc.Left)
                ' 3 is the same connection status that Start waits for before it hands the form to
                ' the body.
                Assert.Equal(3, Cam(f).GetConnectionStatus())
                Assert.NotNull(SC_MVCAM1Lib.SC_MVCam1.CurrentPicture())
                camera = RunningCamera()
                ' Feature gives -1 for a feature never set, so 1 here proves the program set
                ' feature 12 during its start.
                Assert.Equal(1, Feature(camera, 12))
                ' The menu item closes Form1, and the control centre must be disposed with it.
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
                ' The first press takes one picture; the Return key below is the second press,
                ' which switches auto refresh on.
                Part(Of RadButtonElement)(cc, "RB_Refresh").PerformClick()
                ' The square in doc.png covers 60..180 of 600 and 80..240 of 800, fractions
                ' 0.1..0.3 both ways, so the sample at 0.2,0.2 falls in it and the one at 0.7,0.7
                ' falls on the page.
                Dim pic = Viewer(f).Image
                ' The zoom, save and print tests also rely on this 1374 x 1832 size.
                Assert.Equal(New Size(1374, 1832), pic.Size)
                ' The document's greys 100 and 150 are stretched to black and white.
                Assert.InRange(Shade(pic, 0.2, 0.2), 0, 30)
                Assert.InRange(Shade(pic, 0.7, 0.7), 225, 255)
                ' Key sends a key down and up on Form1, which forwards it to the control centre.
                Key(f, Keys.Return)
                Assert.Equal(ToggleState.On, Part(Of RadToggleButtonElement)(cc, "RTB_AutoRefresh").ToggleState)
                ' The ribbon's caption also signals the mode, so both the toggle and the text are
                ' checked.
                Assert.Equal("Control Center (auto)", Part(Of RadRibbonBar)(cc, "RadRibbonBar_ControlCenter").Text)
                ' The next document is shown without another press.
                Environment.SetEnvironmentVariable("SC_CAMERA_IMAGE", MakeDocument("doc2.png", New Rectangle(420, 560, 120, 160)))
                ' The square in doc2.png covers 420..540 of 600 and 560..720 of 800, fractions
                ' 0.7..0.9, so 0.8,0.8 turns dark and 0.2,0.2 turns light only once the new
                ' document has been fetched.
                Assert.True(WaitFor(Function() Shade(Viewer(f).Image, 0.8, 0.8) < 30 AndAlso Shade(Viewer(f).Image, 0.2, 0.2) > 225))
                Pump(2100)
                ' F5 switches auto refresh off again, and both the toggle's state and its timer
                ' must follow.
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
                ' Escape sets the zoom the rest of this test measures from. ZoomIn and the Add key
                ' each multiply it by 1.1, and ZoomOut divides by 1.1: 0.5 becomes 0.605 and then
                ' 0.55, compared to six decimals.
                Key(f, Keys.Escape)
                Dim fit = v.Zoom
                Part(Of RadButtonElement)(cc, "RB_ZoomIn").PerformClick()
                Key(f, Keys.Add)
                Assert.Equal(fit * 1.1 * 1.1, v.Zoom, 6)
                Part(Of RadButtonElement)(cc, "RB_ZoomOut").PerformClick()
                Assert.Equal(fit * 1.1, v.Zoom, 6)
                ' at is read before the Up key, so the point expected below sums both moves: 20 up
                ' from Up on the control centre and 20 right from Right on the form.
                Dim at = v.ScrollPosition
                Dim box As String = Nothing
                ' Up on the control centre must scroll without raising a message box. box stays
                ' Nothing if none appears, and leaving the Using block stops answering boxes.
                Using Answer(AddressOf IsMessageBox, Sub(b) box = Confirm(b))
                    Key(cc, Keys.Up)
                End Using
                Assert.Null(box)
                Key(f, Keys.Right)
                Assert.Equal(New Point(at.X + 20, at.Y - 20), v.ScrollPosition)
                ' NumPad0 switches between fitting the width and fitting the height of the 1374 x
                ' 1832 picture; a viewer 1000 pixels wide gives 1000 / 1374 ≈ 0.7278.
                Key(f, Keys.NumPad0)
                Assert.Equal(v.ClientSize.Width / 1374.0, v.Zoom, 6)
                Key(f, Keys.NumPad0)
                Assert.Equal(v.ClientSize.Height / 1832.0, v.Zoom, 6)
            End Sub)
    End Sub

    <Fact>
    Public Sub Rotation_TurnsThePictureAndIsKeptForTheNextStart()
        Run(Sub(f)
                ' The button writes the new rotation to the registry at once; Run had put "0"
                ' there before the start.
                Part(Of RadButtonElement)(f.ScrCtrl, "RB_ToggleRotation").PerformClick()
                Assert.Equal("1", Microsoft.Win32.Registry.CurrentUser.OpenSubKey(PresenterKey).GetValue("Rotation"))
                ' Stopping and starting again makes the program read the kept value, which the
                ' label of the control centre then shows.
                [Stop]()
                f = Start()
                Assert.Equal("Anzeige Querformat, Kamera auf der linken Seite", Part(Of Label)(f.ScrCtrl, "Label_Rotation").Text)
                ' Return takes a fresh picture, which is now turned.
                Key(f, Keys.Return)
                ' Turned a quarter to the left: the square from the top left now lies at the bottom left.
                Dim pic = Viewer(f).Image
                Assert.Equal(New Size(1832, 1374), pic.Size)
                ' A quarter turn to the left maps a point (x, y) to (y, 1 - x). The square's span
                ' of 0.1..0.3 in both x and y moves to x 0.1..0.3 and y 0.7..0.9, so 0.2,0.8 is
                ' dark and 0.2,0.2 is light.
                Assert.InRange(Shade(pic, 0.2, 0.8), 0, 30)
                Assert.InRange(Shade(pic, 0.2, 0.2), 225, 255)
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveScreen_WritesNumberedPagesThatTheHistoryTabShows()
        Run(Sub(f)
                Dim cc = f.ScrCtrl
                ' A picture must be shown first, since each of the three saves below writes a page
                ' of the viewer's picture size.
                Key(f, Keys.Return)
                Part(Of RadButtonElement)(cc, "RB_SaveScreen2").PerformClick()
                Key(f, Keys.OemPeriod)
                Key(f, Keys.Multiply)
                ' Run moved any earlier pages aside, so the folder holds only this test's pages.
                ' The names are sorted because GetFiles gives no order.
                Dim pages = Directory.GetFiles(PageFolder).Select(Function(p) Path.GetFileName(p)).OrderBy(Function(n) n).ToArray()
                Assert.Equal({"Page_001.jpg", "Page_002.jpg", "Page_003.jpg"}, pages)
                ' Using releases the file before Run deletes the page folder.
                Using img = Image.FromFile(Path.Combine(PageFolder, "Page_003.jpg"))
                    Assert.Equal(Viewer(f).Image.Size, img.Size)
                    Assert.Equal(Imaging.ImageFormat.Jpeg.Guid, img.RawFormat.Guid)
                End Using
                ' Selecting the History tab swaps the camera control for the file list, which
                ' counts the three pages.
                Part(Of RibbonTab)(cc, "RadRibbonBarCommandTab3").IsSelected = True
                Dim history = Part(Of LogicNP.FileViewControl.FileView)(cc, "FileView1")
                Assert.True(history.Visible AndAlso Not Cam(f).Visible)
                Assert.Equal(3, history.ItemCount)
            End Sub)
    End Sub

    <Fact>
    Public Sub Print_SendsThePictureToThePrinter()
        ' The setup script's trimmed output is taken as the folder where printed jobs appear as
        ' PDF files.
        Dim outDir = Tool("bash", """" & Repo("stubs/cups-pdf/setup.sh") & """").Trim()
        Run(Sub(f)
                Key(f, Keys.Return)
                ' Files already there are set aside, so only this job's PDF is inspected.
                Dim before = Directory.GetFiles(outDir)
                ' The print dialog is answered by pressing its OK button, with the & of an access
                ' key removed from the button text.
                Answer(Function(d) d.Text = "Print", Sub(d) All(Of Button)(d).First(Function(b) b.Text.Replace("&", "") = "OK").PerformClick())
                Part(Of RadButtonElement)(f.ScrCtrl, "RB_PrintScreen").PerformClick()
                ' Our job is the new PDF holding the 1374 x 1832 picture (grey, as the document), stretched onto the A4 page.
                Dim images = ""
                Assert.True(WaitFor(Function()
                                        ' pdfimages -list prints a row for each image of each new
                                        ' PDF. The collected text also serves as the failure
                                        ' message, and the wait lasts up to 60000.
                                        images = String.Join("", Directory.GetFiles(outDir).Except(before).Select(Function(p) Tool("pdfimages", "-list """ & p & """")))
                                        Return Text.RegularExpressions.Regex.IsMatch(images, "1374\s+1832\s+gray")
                                    End Function, 60000), images)
                ' The two numbers matched later in the row are the image's resolutions. 1374 px
                ' over the 8.27 in of an A4 width is about 166 per inch, and 1832 px over 11.69 in
                ' is about 157, hence 16x and 15x.
                Assert.Matches("1374\s+1832\s+gray.*\s16[0-9]\s+15[0-9]\s", images)
            End Sub)
    End Sub

    <Fact>
    Public Sub LaserAndLight_ToggleFromWhatTheCameraReports()
        Run(Sub(f)
                Dim device = Cam(f)
                ' The camera control hands switches to the device on its settings timer.
                Dim laser = Function(v As Integer) WaitFor(Function() device.GetLaserStatus() = v, 3000)
                ' Each helper waits up to 3000 for the device to report the expected state.
                Dim light = Function(v As Integer) WaitFor(Function() device.GetLEDStatus() = v, 3000)
                Part(Of RadToggleButtonElement)(f.ScrCtrl, "RTB_Laser").PerformClick()
                ' The first press switches the laser off.
                Assert.True(laser(0))
                ' The laser went on elsewhere: the next press switches it off, whatever the button shows.
                device.LaserSwitch(1)
                Assert.True(laser(1))
                Part(Of RadToggleButtonElement)(f.ScrCtrl, "RTB_Laser").PerformClick()
                Assert.True(laser(0))
                ' Ctrl+L toggles the light, first off and then on. Alt+L toggles the laser, which
                ' is off after the press above.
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
                ' second is kept ready so that the first box's handler can arm it for the box that
                ' follows. Each entry records feature 7 at the moment its box appears.
                Dim second As Action(Of Form) = Sub(b) asked.Add(Feature(camera, 7) & ":" & Confirm(b))
                Answer(AddressOf IsMessageBox, Sub(b)
                                                   asked.Add(Feature(camera, 7) & ":" & Confirm(b))
                                                   Answer(AddressOf IsMessageBox, second)
                                               End Sub)
                ' K must raise exactly two boxes: the first while feature 7 was never set (-1),
                ' and the second after the camera has set it to 0.
                Key(f, Keys.K)
                Assert.Equal(2, asked.Count)
                Assert.StartsWith("-1:Please put a white sheet", asked(0))
                Assert.StartsWith("0:Camera successfully calibrated", asked(1))
            End Sub)
    End Sub

    <Fact>
    Public Sub VolumeKeys_ChangeTheKeptVolume()
        Run(Sub(f)
                ' A separate mixer helper reads the kept volume that the program changes.
                Dim mixer As New jalvinex.AudioMixerHelper
                Dim start = mixer.GetVolume()
                Key(f, Keys.VolumeUp)
                Key(f, Keys.VolumeUp)
                ' The key handling takes its own time to finish, so the test waits for a change
                ' before checking the value.
                Assert.True(WaitFor(Function() mixer.GetVolume() <> start, 3000))
                ' Each press moves it by 2621.4 (25 presses span 0..65535), rounded when kept.
                Dim up As Integer = CInt(start + 2 * 2621.4)
                ' With a start of 30000, two presses give CInt(30000 + 5242.8) = 35243, and one
                ' press down then gives CInt(35243 - 2621.4) = 32622.
                Assert.Equal(up, mixer.GetVolume())
                Key(f, Keys.VolumeDown)
                Assert.True(WaitFor(Function() mixer.GetVolume() <> up, 3000))
                Assert.Equal(CInt(up - 2621.4), mixer.GetVolume())
            End Sub)
    End Sub

    <Fact>
    Public Sub Archive_StoresOneDocumentWithTheIndexAndEveryPage_AWrongPasswordStoresNothing()
        Run(Sub(f)
                Dim cc = f.ScrCtrl
                ' presenter.ini and .NET 3.0 are there: the History tab offers the archive in place of e-mail.
                Assert.Equal(ElementVisibility.Visible, Part(Of RadRibbonBarGroup)(cc, "RGroup_Docuware").Visibility)
                Assert.Equal(ElementVisibility.Collapsed, Part(Of RadRibbonBarGroup)(cc, "RGroup_Email").Visibility)
                ' Return takes a picture and each OemPeriod saves one page, giving two pages.
                Key(f, Keys.Return)
                Key(f, Keys.OemPeriod)
                Key(f, Keys.OemPeriod)
                Part(Of RibbonTab)(cc, "RadRibbonBarCommandTab3").IsSelected = True
                ' The page bytes are kept in name order to compare with the stored 0.jpg and
                ' 1.jpg, because the transfer removes the files.
                Dim pages = Directory.GetFiles(PageFolder).OrderBy(Function(p) p).Select(Function(p) File.ReadAllBytes(p)).ToArray()
                ' Archive copies the server data, starts the server on a free loopback port and
                ' points presenter.ini at it. Disposing it stops the server and deletes the copy.
                Using server As New Archive()
                    Dim wrong As String = Nothing, right As String = Nothing
                    ' The page folder is passed with a trailing separator as the dialog's
                    ' ImgFolder. Transfer closes the dialog once the body ends and rethrows the
                    ' body's failures here.
                    server.Transfer(cc, Part(Of jalvinex.clsDocuwareControl)(cc, "m_clsDocuwareControl"), PageFolder & Path.DirectorySeparatorChar,
                                    Sub(d)
                                        ' The four captions are checked before their input boxes
                                        ' are filled.
                                        Assert.Equal({"Trainernummer:", "Kursnummer:", "Betreff:", "Notiz:"}, {"TextBox5", "TextBox6", "TextBox7", "TextBox8"}.Select(Function(n) Part(Of TextBox)(d, n).Text))
                                        Assert.Equal("Dateianzahl: 2", Part(Of TextBox)(d, "Fileinfo").Text)
                                        Part(Of TextBox)(d, "TBox_Trainernummer").Text = "T-17"
                                        Part(Of TextBox)(d, "TBox_Kursnummer").Text = "K-2024"
                                        Part(Of TextBox)(d, "TBox_Betreff").Text = "Optik"
                                        Part(Of TextBox)(d, "TBox_Notiz").Text = "Tafelbilder"
                                        ' A wrong password shows a message, which is answered with
                                        ' OK and returned, and nothing may reach the server.
                                        wrong = Archive.Send(d, "trainer", "falsch")
                                        Assert.Empty(server.Documents())
                                        ' The right password shows no message, so Nothing is
                                        ' returned, and the file info reports both files.
                                        right = Archive.Send(d, "trainer", "schulung")
                                        Assert.Equal("2 Dateien erfolgreich übertragen", Part(Of TextBox)(d, "Fileinfo").Text)
                                    End Sub)
                    Assert.Equal("Das Passwort ist falsch", wrong)
                    Assert.Null(right)
                    ' Exactly one document folder holds the index file, with the four fields in
                    ' order, and the pages as 0.jpg and 1.jpg.
                    Dim doc = Assert.Single(server.Documents())
                    Assert.Equal({"TRAINER_NO;T-17", "COURSE_NO;K-2024", "SUBJECT;Optik", "NOTE;Tafelbilder"}, File.ReadAllLines(Path.Combine(doc, "index.txt")))
                    Assert.Equal(pages, {"0.jpg", "1.jpg"}.Select(Function(n) File.ReadAllBytes(Path.Combine(doc, n))))
                    ' The transfer empties the page folder.
                    Assert.Empty(Directory.GetFiles(PageFolder))
                    ' The History list lets the transferred pages go.
                    Assert.True(WaitFor(Function() Part(Of LogicNP.FileViewControl.FileView)(cc, "FileView1").ItemCount = 0))
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub Email_SendsThePagesZippedThroughTheMailCompose_ThenDeletesThemIfAsked()
        ' The outbox lies under Docs, the folder where the tests' documents are made.
        Dim outbox = Path.Combine(Docs, "outbox")
        ' The previous MAPI_OUTBOX is kept so that Finally can restore it even when the test
        ' fails.
        Dim before = Environment.GetEnvironmentVariable("MAPI_OUTBOX")
        Environment.SetEnvironmentVariable("MAPI_OUTBOX", outbox)
        Try
            Run(Sub(f)
                    ' Without .NET 3.0 the start says so and the History tab offers e-mail.
                    [Stop]()
                    ' The program is stopped first so that the next start reads the missing value.
                    ' Run's registry restore puts the value back afterwards.
                    Microsoft.Win32.Registry.LocalMachine.OpenSubKey(DotNet30, True).DeleteValue("InstallSuccess")
                    Dim notice As String = Nothing
                    ' The notice appears during Start and is answered with OK.
                    Using Answer(AddressOf IsMessageBox, Sub(b) notice = Confirm(b))
                        f = Start()
                    End Using
                    Dim cc = f.ScrCtrl
                    Assert.StartsWith("Es muss mindestens Microsoft .Net Framework 3.0 installiert sein.", notice)
                    Assert.Equal(ElementVisibility.Visible, Part(Of RadRibbonBarGroup)(cc, "RGroup_Email").Visibility)
                    Assert.Equal(ElementVisibility.Collapsed, Part(Of RadRibbonBarGroup)(cc, "RGroup_Docuware").Visibility)
                    ' Pages saved while the History tab is shown join its list, which the e-mail button counts.
                    Part(Of RibbonTab)(cc, "RadRibbonBarCommandTab3").IsSelected = True
                    Dim history = Part(Of LogicNP.FileViewControl.FileView)(cc, "FileView1")
                    Key(f, Keys.Return)
                    Key(f, Keys.OemPeriod)
                    Key(f, Keys.OemPeriod)
                    ' The test waits until both saved pages have joined the History list.
                    Assert.True(WaitFor(Function() history.ItemCount = 2))
                    ' Pages are keyed by file name so they can be compared with the zip's entries,
                    ' which use the same names.
                    Dim pages = Directory.GetFiles(PageFolder).ToDictionary(Function(p) Path.GetFileName(p), Function(p) File.ReadAllBytes(p))
                    Dim asked As New List(Of String)
                    ' "No" comes first so that the pages still exist for the second mail; "Yes"
                    ' then deletes them.
                    For Each reply In {"No", "Yes"}
                        Using Answer(AddressOf IsMessageBox, Sub(b) asked.Add(Confirm(b, reply)))
                            Part(Of RadButtonElement)(cc, "RB_Email").PerformClick()
                        End Using
                        ' The message's attachment is the zip of the pages; the zip itself goes.
                        Dim mail = File.ReadAllText(Directory.GetFiles(outbox).OrderBy(Function(p) p).Last())
                        Assert.Contains("To: Email_Empfaenger", mail)
                        ' The attachment's Base64 body runs from the blank line after its header
                        ' up to the first '-'. That character starts the MIME boundary and is not
                        ' a Base64 character.
                        Dim zip = Convert.FromBase64String(Text.RegularExpressions.Regex.Match(mail, "filename=""Folien.zip""\r\n\r\n([^-]+)").Groups(1).Value)
                        Using archive As New ICSharpCode.SharpZipLib.Zip.ZipFile(New MemoryStream(zip))
                            Dim entries = archive.Cast(Of ICSharpCode.SharpZipLib.Zip.ZipEntry)().ToDictionary(Function(e) e.Name, Function(e) New BinaryReader(archive.GetInputStream(e)).ReadBytes(CInt(e.Size)))
                            Assert.Equal(pages, entries)
                        End Using
                        Assert.False(File.Exists(Path.Combine(PageFolder, "Folien.zip")))
                        ' Both pages remain after "No", and none after "Yes".
                        Assert.Equal(If(reply = "No", pages.Count, 0), Directory.GetFiles(PageFolder).Length)
                    Next
                    Assert.Equal({"Sollen die vorhandenen Folien gelöscht werden?", "Sollen die vorhandenen Folien gelöscht werden?"}, asked)
                    ' One mail is written for each press.
                    Assert.Equal(2, Directory.GetFiles(outbox).Length)
                End Sub)
        Finally
            ' Restored in Finally so that later tests see the earlier value.
            Environment.SetEnvironmentVariable("MAPI_OUTBOX", before)
        End Try
    End Sub

    <Fact>
    Public Sub Licence_TheRegistrationProgramRunsAtTheStartAndFromTheButton_TheProgramStaysInDemoMode()
        Run(Sub(f)
                [Stop]()
                Registration.Install()
                ' Armed before Start so that the reminder run by the start is caught. Its Result
                ' is the command line matched below.
                Dim reminder = CloseWhenShown()
                f = Start()
                ' Mono runs the program from the installation's RegisterApp folder with the switch; its window showed.
                Assert.Matches("^\S+ \S+/RegisterApp/SceyeRegisterApp\.exe /Presenter$", reminder.Result)
                Dim button = CloseWhenShown()
                Part(Of RadButtonElement)(f.ScrCtrl, "RB_Licence").PerformClick()
                Assert.Matches("^\S+ \S+/RegisterApp/SceyeRegisterApp\.exe /Presenter$", button.Result)
                ' The demo label stays shown and no UserLic value is written.
                Assert.True(Part(Of Label)(f, "Demolabel").Visible)
                Assert.Null(Microsoft.Win32.Registry.CurrentUser.OpenSubKey(PresenterKey).GetValue("UserLic"))
            End Sub)
    End Sub

    <Fact>
    Public Sub Help_ButtonsAndF1ShowTheHelpPage_AFirstStartShowsTheIntro_WithTheQueryAppended()
        Run(Sub(f)
                Dim version = AppInfo("Version").ToString()
                Dim query = "\?app=Presenter&lang=German&sversion=" & version.Replace(".", "") & "&firststart={0}&snr=[^&]*$"
                ' The two help buttons and F1 must each open the same page.
                For Each open As Action In {Sub() Part(Of RadButtonElement)(f.ScrCtrl, "RB_Help").PerformClick(),
                                            Sub() Part(Of RadButtonElement)(f.ScrCtrl, "RB_Help2").PerformClick(),
                                            Sub() Key(f, Keys.F1)}
                    open()
                    Dim help = f.ScrCtrl.m_IntroHelp
                    Assert.True(help.Visible AndAlso help.m_bOpened)
                    Assert.Matches("^intro/help\.html" & String.Format(query, 0), Part(Of TextBox)(help, "TextBox_Address").Text)
                    Assert.StartsWith("Help", Part(Of TextBox)(help, "TextBox_Page").Text)
                    ' Keys wait while the page is open; its Close link closes it.
                    Key(f, Keys.F1)
                    ' A second F1 while the page is open leaves it open.
                    Assert.True(help.m_bOpened)
                    Dim close = All(Of LinkLabel)(help).First(Function(l) l.Text = "Close")
                    ' LinkLabel raises its click through the protected OnLinkClicked, which is
                    ' called here by reflection with the first link.
                    GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(close, {New LinkLabelLinkClickedEventArgs(close.Links(0))})
                    Assert.False(help.Visible OrElse help.m_bOpened)
                Next
                ' The first start after an update shows the intro page by itself.
                [Stop]()
                ' A kept version that differs from the program's marks the first start after an
                ' update. That start shows start.html with firststart=1 and writes the running
                ' version back.
                Microsoft.Win32.Registry.CurrentUser.OpenSubKey(PresenterKey, True).SetValue("CurrentVersion", "0.9.0.0")
                f = Start()
                Assert.True(f.ScrCtrl.m_IntroHelp.Visible AndAlso f.ScrCtrl.m_IntroHelp.m_bOpened)
                Assert.Matches("^intro/start\.html" & String.Format(query, 1), Part(Of TextBox)(f.ScrCtrl.m_IntroHelp, "TextBox_Address").Text)
                Assert.StartsWith("Welcome", Part(Of TextBox)(f.ScrCtrl.m_IntroHelp, "TextBox_Page").Text)
                Assert.Equal(version, Microsoft.Win32.Registry.CurrentUser.OpenSubKey(PresenterKey).GetValue("CurrentVersion"))
            End Sub)
    End Sub
End Class

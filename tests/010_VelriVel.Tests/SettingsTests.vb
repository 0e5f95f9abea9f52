Imports System.IO
Imports System.Threading
Imports Microsoft.Win32
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.UI

''' <summary>The settings of the window (toggles, options, contrast keys), the licence button and the help.</summary>
Public Class SettingsTests

    ''' <summary>
    ''' The order matters: the asserts below pair each toggle with a registry name and a state by
    ''' position.
    ''' </summary>
    Private Shared ReadOnly Toggles As String() = {"RTButton_Sound", "RTButton_AlwaysA4", "RTButton_Preview", "RTButton_InsertBarcodeSeparatorPage", "RTButton_UseLandatorViewer"}

    <Fact>
    Public Sub TheToggles_ChangeWhatTheyName_AndAreKeptForTheNextStart()
        Using v As New Velri()
            For Each strToggle As String In Toggles
                ' One click each flips every toggle from its start state.
                v.Element(Of RadToggleButtonElement)(strToggle).PerformClick()
            Next
            ' Registry names differ from the button names: the separator page toggle is stored as
            ' "BarCodePage", the viewer toggle as "UseSceyeViewer". After one click, Sound,
            ' Preview and the viewer read "0" and A4 and the separator page read "1", so they
            ' started on, off, on, off, on.
            Assert.Equal({"0", "1", "0", "1", "0"}, {"Sound", "AlwaysA4", "Preview", "BarCodePage", "UseSceyeViewer"}.Select(Function(s) Velri.Setting(s)).ToArray())
            ' The toggle's text follows its state.
            Assert.Equal("Sound aus", v.Element(Of RadToggleButtonElement)("RTButton_Sound").Text)
            Assert.Equal(1, CaptureTests.CameraFeature(1))              ' always A4
            Assert.False(v.Member(Of Boolean)("m_bUseSceyeViewer"))
            v.Element(Of RadButtonElement)("RButton_Scan").PerformClick()
            ' Waits for the thumbnail of the captured page.
            Velri.WaitFor(Function() v.Thumbs().Length = 1)
            Assert.Equal("0", v.Member(Of String)("m_Sound"))          ' captured without the sound
            ' Gives a preview window time to open, so its absence below means something.
            Velri.Pump(500)
            Assert.Null(v.PreviewImage())                               ' and without the preview

            ' Closing and starting again makes a new Form1 in the same process, which reads back
            ' the registry values Velri kept.
            v.Form.Close()
            v.Form.Dispose()
            v.Start()
            Assert.Equal({ToggleState.Off, ToggleState.On, ToggleState.Off, ToggleState.On, ToggleState.Off}, Toggles.Select(Function(t) v.Element(Of RadToggleButtonElement)(t).ToggleState).ToArray())
        End Using
    End Sub

    ''' <summary>The fast-mode choice of the options dialog by its text ("on", "off" in English.lng).</summary>
    Private Shared Function FastMode(ByVal f As Form, ByVal strText As String) As RadioButton
        ' The radio button is matched by its text inside GroupBox2; the texts come from English,
        ' the language Velri seeds.
        Return UiSteps.Find(Of RadioButton)(f.Controls.Find("GroupBox2", True)(0), Function(r) r.Text = strText)
    End Function

    <Fact>
    Public Sub Options_TimeOutSensitivityAndFastModeReachTheCameraAndAreKept_TheOcrLanguagesStayLocked()
        Using v As New Velri()
            Dim bLocked As Boolean = False
            ' Registered before the click, since the options dialog is modal.
            Velri.Answer("Settings", Sub(f)
                                         ' TrackBar1 sets the page time-out and TrackBar2 the
                                         ' sensitivity, as the asserts below read them back.
                                         CType(f.Controls.Find("TrackBar1", True)(0), TrackBar).Value = 50
                                         CType(f.Controls.Find("TrackBar2", True)(0), TrackBar).Value = 7
                                         FastMode(f, "on").Checked = True
                                         ' Read before OK closes the dialog.
                                         bLocked = Not f.Controls.Find("RB_OCR_Lang1", True)(0).Enabled
                                         Velri.Press(f, "OK")
                                     End Sub)
            v.Element(Of RadButtonElement)("RB_AdjustTimeSettings").PerformClick()
            Assert.True(bLocked)
            ' Stored as text in the registry and held as an Integer in the form.
            Assert.Equal("50", Velri.Setting("PageTimeoutCount"))
            Assert.Equal(50, v.Member(Of Integer)("m_iPageTimeoutCount"))
            Assert.Equal(7, v.Cam.GetAutoDetectionSensibility())
            Assert.Equal(1, CaptureTests.CameraFeature(10))
            Assert.True(v.Form.Enabled)                                 ' the window takes input again after the dialog

            ' The dialog is opened a second time to show it starts from the saved values.
            Dim values As Object() = Nothing
            Velri.Answer("Settings", Sub(f)
                                         ' Collected as Object so the two Integers and the Boolean
                                         ' compare in one array.
                                         values = {CType(f.Controls.Find("TrackBar1", True)(0), TrackBar).Value, CType(f.Controls.Find("TrackBar2", True)(0), TrackBar).Value,
                                                   FastMode(f, "on").Checked}
                                         FastMode(f, "off").Checked = True
                                         Velri.Press(f, "OK")
                                     End Sub)
            v.Element(Of RadButtonElement)("RB_AdjustTimeSettings").PerformClick()
            Assert.Equal(New Object() {50, 7, True}, values)
            ' Switching fast mode off reaches the camera as 0.
            Assert.Equal(0, CaptureTests.CameraFeature(10))
        End Using
    End Sub

    <Fact>
    Public Sub TheContrastKeys_SetTheCameraContrast_AndKeepIt()
        Using v As New Velri()
            ' Element 5 of CameraState(0) is the contrast as the camera reports it. WaitFor polls
            ' it because the value is read back from the camera, not from the form. One Ctrl+Plus
            ' is expected to reach 25.
            v.Key(Keys.Add Or Keys.Control)
            Velri.WaitFor(Function() v.CameraState(0)(5) = 25)
            ' Ctrl+* sets the automatic contrast, read back as 30, and Ctrl+Minus returns to 25.
            v.Key(Keys.Multiply Or Keys.Control)                        ' the automatic contrast
            Velri.WaitFor(Function() v.CameraState(0)(5) = 30)
            v.Key(Keys.Subtract Or Keys.Control)
            Velri.WaitFor(Function() v.CameraState(0)(5) = 25)
            ' The last contrast set is the one stored.
            Assert.Equal("25", Velri.Setting("Contrast"))
        End Using
    End Sub

    ''' <summary>The processes started from the program file (their command lines name it).</summary>
    Friend Shared Function ProcessesOf(ByVal strProgram As String) As Integer()
        ' Reads /proc, so it works only where the process table is mounted there, as on Linux.
        Dim ids As New List(Of Integer)
        For Each strDir As String In Directory.GetDirectories("/proc")
            Dim iId As Integer
            ' Only numeric directory names are process ids; entries such as "self" are skipped.
            If Not Integer.TryParse(Path.GetFileName(strDir), iId) Then Continue For
            Try
                ' cmdline holds the arguments separated by NUL characters, so Contains finds the
                ' program path in any argument. A process ending between the listing and this read
                ' raises IOException and is left out.
                If File.ReadAllText(Path.Combine(strDir, "cmdline")).Contains(strProgram) Then ids.Add(iId)
            Catch ex As IOException
            End Try
        Next
        Return ids.ToArray()
    End Function

    <Fact>
    Public Sub TheLicenceButton_RunsTheRegistrationProgramAndWaitsForIt_TheProgramStaysUnlicensed()
        Using v As New Velri()
            ' A test install folder gets components\SceyeRegisterApp.exe copied from the test
            ' output, where the program looks under its install path.
            Dim strInstall As String = v.NewFolder("install")
            Dim strProgram As String = Path.Combine(Directory.CreateDirectory(Path.Combine(strInstall, "components")).FullName, "SceyeRegisterApp.exe")
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SceyeRegisterApp.exe"), strProgram)
            ' HKLM InstPath points at the test folder for this block only and is put back on
            ' Dispose.
            Using New Velri.InstallPath(strInstall)
                ' The program waits for the registration program; the user closes its notice.
                Dim bShown As Boolean = False
                ' The click blocks until the registration program ends, so the user acts on
                ' another thread. It checks the window tree from xwininfo for the notice's title,
                ' up to 120 times 250 ms, about 30 s. Then it kills every process started from the
                ' copied file, which ends the wait.
                Dim user As New Thread(Sub()
                                           For i As Integer = 1 To 120
                                               ' xwininfo prints window names in double quotes, so
                                               ' the quotes keep the match to the whole title.
                                               If Tool("xwininfo", "-root -tree").Contains("""Time limit active""") Then bShown = True : Exit For
                                               Thread.Sleep(250)
                                           Next
                                           For Each iId As Integer In ProcessesOf(strProgram)
                                               Process.GetProcessById(iId).Kill()
                                           Next
                                       End Sub)
                user.Start()
                Dim button As RadButtonElement = v.Element(Of RadButtonElement)("RButton_Licence")
                ' Returns only once the registration program has ended.
                button.PerformClick()
                Assert.True(bShown)
                Assert.Empty(ProcessesOf(strProgram))
                ' Join lets the thread finish before the install folder is removed.
                user.Join()
                ' Text "Register", the button enabled and no UserLic value show that nothing was
                ' licensed.
                Assert.Equal("Register", button.Text)
                Assert.True(button.Enabled)
                Assert.Null(Velri.Setting("UserLic"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Help_TheFirstStartOfAVersionShowsTheWelcomePage_F1TheHelpPage()
        Using v As New Velri(bStart:=False)
            ' Velri seeds CurrentVersion with the running version; deleting it makes this the
            ' first start of the version.
            Using k As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Telratro\sceye5\velrivel")
                k.DeleteValue("CurrentVersion")
            End Using
            v.Start()
            Dim help As VelriVel.ctrlIntroHelp = v.Member(Of VelriVel.ctrlIntroHelp)("m_IntroHelp")
            Assert.True(help.Visible)
            ' The help page loads asynchronously, hence the wait on its text.
            Velri.WaitFor(Function() help.Controls.Find("TextBox_Page", True)(0).Text.Contains("Put a document under the camera."))
            ' The version is written, so the next start counts as a return.
            Assert.Equal(Velri.App().Info.Version.ToString(), Velri.Setting("CurrentVersion"))

            v.Form.Close()
            v.Form.Dispose()
            v.Start()                                                   ' the same version again: no welcome page
            ' Read again, since the new Form1 made a new help control.
            help = v.Member(Of VelriVel.ctrlIntroHelp)("m_IntroHelp")
            Assert.False(help.Visible)
            v.Key(Keys.F1)
            ' F1 goes through Key, which calls OnKeyUp; m_bOpened and the page text together
            ' confirm the help page loaded.
            Velri.WaitFor(Function() help.m_bOpened AndAlso help.Controls.Find("TextBox_Page", True)(0).Text.Contains("F1 or the Help button opens and closes this help."))
            Assert.Contains("intro/help.html", help.Controls.Find("TextBox_Address", True)(0).Text)
            Assert.True(help.Visible)
        End Using
    End Sub

End Class

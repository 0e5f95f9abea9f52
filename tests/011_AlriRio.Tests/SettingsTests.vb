Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Telerik.WinControls.UI

''' <summary>
''' These tests work the program's modal dialogs through Host.Answer, which is registered before the
''' click that opens the dialog, and then read back what the program kept.
''' </summary>
Public Class SettingsTests

    ''' <summary>
    ''' The dialog is recognised by its type name alone.
    ''' </summary>
    Private Shared Function IsSettingsDialog(ByVal f As Form) As Boolean
        Return f.GetType().Name = "FrmSoftwareSettings"
    End Function

    Private Shared Function Control(Of T As Control)(ByVal dialog As Form, ByVal strName As String) As T
        ' The control is found by Name anywhere among the dialog's nested controls. The names are
        ' the designer names, not the captions.
        Return Host.Find(Of T)(dialog, Function(c) c.Name = strName)
    End Function

    <Fact>
    Public Sub SoftwareSettings_AreAppliedAndKept()
        Using h As New Host()
            ' The folder sits inside Host's archive, so Host.Dispose removes it with the archive.
            Dim other As String = Directory.CreateDirectory(Path.Combine(h.Archive, "other")).FullName
            Dim settings As RadButtonElement = h.Part(Of RadButtonElement)("RB_SoftwareSettings")
            ' The flag starts True, so the assert below fails if the handler never ran.
            Dim bOcrEnabled As Boolean = True
            Host.Answer(AddressOf IsSettingsDialog,
                        Sub(f)
                            bOcrEnabled = Control(Of GroupBox)(f, "GroupBox_OCR_Language").Enabled
                            Control(Of RadioButton)(f, "RadioButton4").Checked = True     ' 60 Hz
                            Control(Of TextBox)(f, "TextBox1").Text = other
                            Control(Of CheckBox)(f, "CheckBox1").Checked = True           ' close after saving
                            Control(Of CheckBox)(f, "CheckBox2").Checked = True           ' close after PDF
                            Control(Of RadioButton)(f, "RadioButton2").Checked = True     ' LZW
                            Control(Of RadioButton)(f, "RadioButton6").Checked = True     ' .tif
                            Control(Of RadioButton)(f, "RB_FastMode_on").Checked = True
                            ' The slider value 60 is stored as 85 seconds (TimeScanInterval,
                            ' checked at the end). Value and seconds are not the same number.
                            Control(Of TrackBar)(f, "TrackBar1").Value = 60                ' 1 min 25 s
                            Control(Of Button)(f, "Button3").PerformClick()   ' OK
                        End Sub)
            ' PerformClick returns after the modal dialog has closed through OK, so the checks
            ' below see what the dialog applied.
            settings.PerformClick()
            Assert.False(bOcrEnabled)   ' the OCR language needs a licence

            ' The power frequency goes to the shared sceye_service key, which Host saves and
            ' restores.
            Assert.Equal("60", Registry.CurrentUser.OpenSubKey("Software\Telratro\sceye5\sceye_service\PowerFrequency").GetValue("PowerFrequency"))
            Assert.Equal(other, h.Part(Of String)("strArchiveFolder"))
            ' The .tif choice takes effect for autosave names at once, without a restart.
            Assert.EndsWith(".tif", CStr(h.Call("GenerateAutoSaveFilename", True, True)))
            Dim iFastMode As Integer = 0
            ' GetFastModeStatus fills its argument by reference.
            h.Cam.GetFastModeStatus(iFastMode)
            Assert.Equal(1, iFastMode)

            ' the dialog shows them again
            Dim shown As New List(Of Object)
            Host.Answer(AddressOf IsSettingsDialog,
                        Sub(f)
                            shown.AddRange({Control(Of RadioButton)(f, "RadioButton4").Checked, Control(Of TextBox)(f, "TextBox1").Text,
                                            Control(Of CheckBox)(f, "CheckBox1").Checked, Control(Of CheckBox)(f, "CheckBox2").Checked,
                                            Control(Of RadioButton)(f, "RadioButton2").Checked, Control(Of RadioButton)(f, "RadioButton6").Checked,
                                            Control(Of RadioButton)(f, "RB_FastMode_on").Checked, Control(Of RadioButton)(f, "RB_FastMode_on").Text,
                                            Control(Of TrackBar)(f, "TrackBar1").Value})
                            ' Cancel closes the dialog without applying anything, so reading the
                            ' values leaves the settings as they were.
                            Control(Of Button)(f, "Button4").PerformClick()   ' cancel
                        End Sub)
            settings.PerformClick()
            ' The order follows the AddRange above. "an" is the caption of the fast-mode radio
            ' button, and 60 is the slider value, not the stored seconds.
            Assert.Equal(New Object() {True, other, True, True, True, True, True, "an", 60}, shown)

            ' and the next start finds them
            h.Form.Close()
            Dim kept As New AlriRio.ClsSettings()
            kept.LoadSettingsFromReg()
            ' The LZW choice reads back as compression type 1. The Booleans are compared as
            ' strings so that all four values fit one array.
            Assert.Equal({other, "True", "True", "1"}, {kept.ArchiveFolder, CStr(kept.AutoClose), CStr(kept.AutoCloseAfterPDF), CStr(kept.SnapshotCompressionType)})
            Assert.Equal("85", Registry.CurrentUser.OpenSubKey(Host.AppKey).GetValue("TimeScanInterval"))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateLanguage_AsksTheLanguageServiceForItsList()
        Using h As New Host()
            Dim answers As New List(Of String)
            ' One round is: open the settings dialog, press update language, acknowledge the one
            ' message box, and cancel. Both rounds add their message to answers in order.
            Dim ask As Action = Sub()
                                    Host.Answer(AddressOf IsSettingsDialog,
                                                Sub(f)
                                                    Host.Answer(AddressOf Host.IsMessageBox, Sub(m)
                                                                                                 answers.Add(Host.MessageText(m))
                                                                                                 Host.Click(m, "OK")
                                                                                             End Sub)
                                                    Control(Of Button)(f, "Button_UpdateLanguage").PerformClick()
                                                    Control(Of Button)(f, "Button4").PerformClick()   ' cancel
                                                End Sub)
                                    h.Part(Of RadButtonElement)("RB_SoftwareSettings").PerformClick()
                                End Sub
            ' This round runs before the service is started or named, so the update has nothing to
            ' reach.
            ask()   ' no service
            Using service As New Sceye_DB_Service.LanguageService(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "languages"), 8741)
                service.Start()
                ' the program's setting names the service (AlriRio.exe.config; the test host reads no program's config)
                Dim settings As Object = GetType(AlriRio.Form2).Assembly.GetType("AlriRio.My.MySettings").GetProperty("Default").GetValue(Nothing)
                DirectCast(settings, System.Configuration.ApplicationSettingsBase)("AlriRio_SceyeDBService_Service") = service.Address
                ask()
            End Using
            ' The messages come in order: first the error from the round with no service, then the
            ' up-to-date answer from the one with it.
            Assert.Equal({"Error updating language file", "Your current language file is up to date"}, answers)
        End Using
    End Sub

    <Fact>
    Public Sub About_ShowsVersionCameraAndMemory()
        Using h As New Host()
            ' The array starts empty, so indexing it fails if the About handler never ran.
            Dim labels() As String = {}
            Host.Answer(Function(f) f.GetType().Name = "FrmAbout",
                        Sub(f)
                            labels = {"Label1", "Label2", "Label3", "Label4"}.Select(Function(n) Control(Of Label)(f, n).Text).ToArray()
                            Host.Click(f, "OK")
                        End Sub)
            h.Part(Of RadButtonElement)("RB_About").PerformClick()
            Assert.Matches("^\S+ \(.+\)$", labels(0))   ' version (link time)
            ' The camera line is expected to be the camera's serial number followed by a fixed
            ' firmware text.
            Assert.Equal(SC_MVCAM1Lib.SC_MVCam1.SerialNumber & ", Firmware: 1.2.0.3", labels(1))
            Assert.Equal("", labels(2))   ' the operating system comes from WMI, which Mono lacks
            Assert.Matches("\d+ MB; .+ \d+ MB$", labels(3))
        End Using
    End Sub

    <Fact>
    Public Sub Help_ShowsTheStartPageOnAFirstStartAndTheHelpOnF1()
        ' Host writes CurrentVersion and the seed then deletes it, so the program sees a first
        ' start. With bStart False, Host neither makes the form nor waits for the scan button,
        ' because the start page comes first.
        Using h As New Host(Sub(k) k.DeleteValue("CurrentVersion"), False)
            ' The form goes into h.Form, so Part, Press and Dispose work on it.
            h.Form = New AlriRio.Form2()
            h.Form.Show()
            h.Press(Keys.F1)   ' before there is any help: nothing happens

            ' The field is read afresh on each call, because it stays Nothing until the program
            ' makes the help.
            Dim help As Func(Of Control) = Function() h.Part(Of Control)("m_IntroHelp")
            Host.WaitFor(Function() help() IsNot Nothing AndAlso help().Visible, 15000)
            Assert.StartsWith("intro/start.html?", Host.Find(Of TextBox)(help(), Function(t) t.Name = "TextBox_Address").Text)
            Assert.StartsWith("Welcome", Host.Find(Of TextBox)(help(), Function(t) t.Name = "TextBox_Page").Text)
            Dim close As LinkLabel = Host.Find(Of LinkLabel)(help(), Function(l) l.Text = "Close")
            ' A LinkLabel has no public way to click a link, so OnLinkClicked is invoked by
            ' reflection for its first link.
            GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(close, {New LinkLabelLinkClickedEventArgs(close.Links(0))})
            ' Closing the start page must also leave the scan button enabled before F1 is tried
            ' again.
            Host.WaitFor(Function() Not help().Visible AndAlso h.Part(Of RadButtonElement)("RB_Snapshot").Enabled, 15000)

            h.Press(Keys.F1)
            Assert.True(help().Visible)
            Assert.StartsWith("intro/help.html?", Host.Find(Of TextBox)(help(), Function(t) t.Name = "TextBox_Address").Text)
            Assert.Contains("F1 or the Help button opens and closes this help.", Host.Find(Of TextBox)(help(), Function(t) t.Name = "TextBox_Page").Text)
        End Using
    End Sub

End Class

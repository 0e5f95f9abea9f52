Imports System.IO
Imports Microsoft.Win32
Imports norteTor
Imports SC_MVCAM1Lib

''' <summary>The program's jobs, from its start, as a user does them.</summary>
Public Class JobTests

    ''' <summary>
    ''' The second lambda writes the position the window must open at, 40 by 30. Moving the window
    ''' afterwards must write the new position back as strings, and the list must show both hotkey
    ''' headers, all profiles and the tray text.
    ''' </summary>
    <Fact>
    Public Sub Start_ShowsTheProfileListAndTheCameraWhereTheWindowWasLast()
        Run(Sub(f)
                Assert.True(f.Visible)
                Assert.Equal(New Point(40, 30), f.Location)
                Dim lv = List(f)
                ' Hotkey header, profile 0, hotkey header, profiles 1 to 10 (first start: the defaults).
                Assert.Equal(13, lv.Items.Count)
                ' Rows 0 and 2 are headers, so profile 0 sits on row 1 and profile n (n ≥ 1) on
                ' row n + 2; for example, profile 10 is on row 12.
                Assert.Equal({"<CTRL> + F7", "<CTRL> + F8"}, {lv.Items(0).Text, lv.Items(2).Text})
                ' Assert.Same checks that the row's Tag is the very object held in storage.
                Assert.Same(f.m_storage.GetItem(0), lv.Items(1).Tag)
                Assert.Same(f.m_storage.GetItem(10), lv.Items(12).Tag)
                Assert.True(lv.Items(1).Selected)
                Assert.NotNull(SC_MVCam1.CurrentPicture())
                Assert.Equal("Sceye snapshot: ready.", TrayText())
                f.Location = New Point(70, 60)
                ' Setting Location directly must trigger the save, which is read straight back
                ' from the registry without waiting.
                Assert.Equal({"70", "60"}, {Registry.CurrentUser.OpenSubKey(RaceKey).GetValue("WindowLeft"), Registry.CurrentUser.OpenSubKey(RaceKey).GetValue("WindowTop")})
            End Sub,
            Sub()
                Using k = Registry.CurrentUser.CreateSubKey(RaceKey)
                    k.SetValue("WindowLeft", "40")
                    k.SetValue("WindowTop", "30")
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' Double-clicking row 4 selects profile 2 and snaps with its camera settings. The file must be
    ''' a TIFF at 300 dpi with the size of the module's bitmap buffer, and the clipboard must hold
    ''' an image.
    ''' </summary>
    <Fact>
    Public Sub DoubleClick_SetsTheCameraToTheProfileAndPutsThePictureOnTheClipboard()
        Run(Sub(f)
                ' Row 4: profile 2 "document", black and white at 300 dpi, as a picture.
                Dim shot = Snap(f, Sub() DoubleClick(f, 4))
                Assert.Equal(2, f.m_iSelectedProfile)
                Assert.Equal({3, 3}, CameraState(f, 0).Take(2))
                Assert.EndsWith(".tif", shot)
                ' Using disposes the image so that the file is not left open after the checks.
                Using img = Image.FromFile(shot)
                    Assert.Equal(300, CInt(img.HorizontalResolution))
                    Assert.Equal(img.Size, Module1.m_BitmapBuffer.Size)
                End Using
                Assert.True(Clipboard.ContainsImage())
            End Sub)
    End Sub

    ''' <summary>
    ''' Enter on profile 4 and Space on profile 5 each put a single file drop on the clipboard, and
    ''' the extension follows the profile's colour mode: .tif for black and white, .jpg for colour.
    ''' </summary>
    <Fact>
    Public Sub EnterOrSpace_DropTheFileNamedByItsColourMode()
        Run(Sub(f)
                ' Row 6: profile 4 "tif file" (black and white); row 7: profile 5 "jpg file" (colour).
                Row(f, 6)
                Dim tif = Snap(f, Sub() Key(List(f), Keys.Enter))
                Assert.EndsWith(".tif", tif)
                Assert.Equal({tif}, Clipboard.GetFileDropList().Cast(Of String)())
                Row(f, 7)
                Dim jpg = Snap(f, Sub() Key(List(f), Keys.Space))
                Assert.EndsWith(".jpg", jpg)
                Assert.Equal({jpg}, Clipboard.GetFileDropList().Cast(Of String)())
                ' This is checked after the second snap, so the camera state reflects profile 5,
                ' not profile 4.
                Assert.Equal({1, 3}, CameraState(f, 0).Take(2))
            End Sub)
    End Sub

    ''' <summary>
    ''' Escape hides the window, and the Group1 hotkey shows it again and arms the group. A digit
    ''' then picks the profile and disarms the group, while the Group0 hotkey snaps at once with
    ''' profile 0 and selects that profile's row.
    ''' </summary>
    <Fact>
    Public Sub GroupHotkeys_SnapWithProfileZeroOrWithTheDigitPressedNext()
        Run(Sub(f)
                ' Closing only hides the window; the hotkeys bring it back.
                Key(f, Keys.Escape)
                Assert.False(f.Visible)
                PressHotKey("Group1")
                Assert.True(f.Visible And Module1.m_bGroup1Active)
                ' 7: profile 7 "picture upload", colour at 200 dpi, the path as text.
                Dim shot = Snap(f, Sub() Key(f, Keys.D7))
                Assert.Equal(7, f.m_iSelectedProfile)
                ' Profile 7 hands over the path as text, so the clipboard text equals the saved
                ' file's path.
                Assert.Equal(shot, Clipboard.GetText())
                Assert.Equal({1, 2}, CameraState(f, 0).Take(2))
                Assert.False(Module1.m_bGroup1Active)

                Dim direct = Snap(f, Sub() PressHotKey("Group0"))
                Assert.Equal(0, f.m_iSelectedProfile)
                ' Index 1 is profile 0's row, just below the first hotkey header.
                Assert.Equal({1}, List(f).SelectedIndices.Cast(Of Integer)())
                Assert.EndsWith(".jpg", direct)
                Using img = Image.FromFile(direct)
                    Assert.Equal(img.Size, Module1.m_BitmapBuffer.Size)
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' Sets up a PDF printer with a script from the repository; the trimmed output of that script
    ''' names the folder the PDFs go to. The print dialog is answered with OK, and the test waits up
    ''' to 60 seconds for a new PDF whose image list contains at least one image.
    ''' </summary>
    <Fact>
    Public Sub PrintProfile_PrintsTheSnapshotOnThePrinter()
        Dim outDir = Tool("bash", """" & Repo("stubs/cups-pdf/setup.sh") & """").Trim()
        Run(Sub(f)
                Dim before = Directory.GetFiles(outDir)
                Answer(Function(d) d.Text = "Print", Sub(d) Press(d, "OK"))
                ' Row 12: profile 10 "black/white copy", to the printer.
                Snap(f, Sub() DoubleClick(f, 12))
                Dim images = ""
                Assert.True(WaitFor(Function()
                                        ' Only files that were not in the folder before are
                                        ' listed, so PDFs from earlier runs cannot end the wait.
                                        ' The text is rebuilt on each poll.
                                        images = String.Join("", Directory.GetFiles(outDir).Except(before).Select(Function(p) Tool("pdfimages", "-list """ & p & """")))
                                        Return images.Contains("image")
                                    End Function, 60000), "no PDF from the printer")
            End Sub)
    End Sub

    ''' <summary>
    ''' Turns profile 1 (row 3) into an external profile, picks a script in the file dialog, saves
    ''' and snaps. The script's .out file must then hold exactly the path of the snapshot.
    ''' </summary>
    <Fact>
    Public Sub ExternalProfile_RunsTheChosenProgramWithTheFile()
        Dim script = MakeScript("external.sh")
        Run(Sub(f)
                ' Profile 1 "small draft" (colour) becomes an external one with the script chosen.
                Edit(f, 3)
                Click(f, "RB_Transfer_External")
                ' Choosing the external mode enables Button1, which is clicked below to open the
                ' program chooser.
                Assert.True(Part(Of Button)(f, "Button1").Enabled)
                ' The dialog is recognised by its type name, and the path goes into the first
                ' combo box with DropDown style, which is the one that takes typed text.
                Answer(Function(d) d.GetType().Name = "DialogForm", Sub(d)
                                                                       All(Of ComboBox)(d).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = script
                                                                       Press(d, "Open")
                                                                   End Sub)
                Click(f, "Button1")
                Click(f, "Button_CloseEditProfile")
                ' For profile 1 the stored TransferMode is 4 after choosing the external mode, and
                ' the chosen path is stored beside it.
                Assert.Equal({"4", script}, {RegValue(1, "TransferMode"), RegValue(1, "PathExternalApp")})

                Dim shot = Snap(f, Sub() DoubleClick(f, 3))
                Assert.EndsWith(".jpg", shot)
                Assert.True(WaitFor(Function() File.Exists(script & ".out")))
                Assert.Equal(shot, File.ReadAllText(script & ".out"))
            End Sub)
    End Sub

    ''' <summary>
    ''' Edits profile 5 and saves a new name, the text-link mode, black and white and 200 dpi. It
    ''' then reopens the profile, changes the name and mode and cancels, and checks that the
    ''' registry and storage are unchanged. Finally it resets the profile from the menu.
    ''' </summary>
    <Fact>
    Public Sub EditProfile_SaveKeepsNameModeAndCameraValues_CancelDropsThem_ResetEmptiesIt()
        Run(Sub(f)
                ' Profile 5 "jpg file" (row 7): a new name, the path as text, black and white at 200 dpi from the camera menu.
                Edit(f, 7)
                Assert.True(Part(Of Panel)(f, "PanelEditProfile").Visible)
                Part(Of TextBox)(f, "TextBox_Profilename").Text = "Bills"
                Click(f, "RB_Transfer_LinkTXT")
                CameraMenu(f, "SchwarzWeißToolStripMenuItem")
                CameraMenu(f, "DPI200ToolstripMenuItem")
                Dim label = Part(Of Label)(f, "Label_CamSettings")
                ' The settings label changes later than the menu click, so it is polled, and its
                ' text is shown if the wait fails.
                Assert.True(WaitFor(Function() label.Text.StartsWith("200 dpi, black-white")), label.Text)
                Assert.Equal(3, f.iColormode)
                Click(f, "Button_CloseEditProfile")
                ' After saving, the four registry values must read the new name, TransferMode 2,
                ' Colormode 3 and DPI 200.
                Assert.Equal({"Bills", "2", "3", "200"}, {"ProfileName", "TransferMode", "Colormode", "DPI"}.Select(Function(n) RegValue(5, n)))
                Assert.Equal("Bills", DirectCast(List(f).Items(7).Tag, clsProfileSettings).ProfileName)

                ' Cancelled: nothing of it stays.
                Edit(f, 7)
                Part(Of TextBox)(f, "TextBox_Profilename").Text = "Dropped"
                Click(f, "RB_Transfer_Printer")
                Click(f, "Button_CancelEditProfile")
                Assert.False(Part(Of Panel)(f, "PanelEditProfile").Visible)
                Assert.Equal({"Bills", "2"}, {RegValue(5, "ProfileName"), RegValue(5, "TransferMode")})
                Assert.Equal("Bills", f.m_storage.GetItem(5).ProfileName)

                Row(f, 7)
                Click(f, "ProfilZurücksetzenToolStripMenuItem")
                ' A reset profile reads "- leer -", with DPI and TransferMode both -1.
                Assert.Equal({"- leer -", "-1", "-1"}, {RegValue(5, "ProfileName"), RegValue(5, "DPI"), RegValue(5, "TransferMode")})
            End Sub)
    End Sub

    ''' <summary>
    ''' Saves Shift+Ctrl+F9 as group 0's hotkey and checks the registry and the header row. Then,
    ''' for group 1, the old Ctrl+F8 must still work after Escape and after saving with no key
    ''' pressed.
    ''' </summary>
    <Fact>
    Public Sub HotkeyConfiguration_SavedKeyIsKeptAndShown_CancelKeepsTheOldOne()
        Run(Sub(f)
                Edit(f, 0)
                Assert.True(Part(Of GroupBox)(f, "GroupBox_Group0").Visible)
                Dim box = Part(Of TextBox)(f, "TextBox_Hotkey_Group0")
                Key(box, Keys.F9 Or Keys.Control Or Keys.Shift)
                Assert.Equal("<SHIFT+ CTRL> + F9", box.Text)
                Click(f, "Button_CloseHotkeyConfiguration")
                Using k = Registry.CurrentUser.OpenSubKey(RaceKey)
                    ' With Ctrl and Shift held, the stored modifier is 6, and the key is stored as
                    ' F9's Keys value in text form.
                    Assert.Equal({CStr(Keys.F9), "6"}, {k.GetValue("Hotkey0_Key"), k.GetValue("Hotkey0_Modifier")})
                End Using
                Assert.Equal("<SHIFT+ CTRL> + F9", List(f).Items(0).Text)

                ' While its box is open, a group's hotkey is taken away; Escape puts it back.
                Edit(f, 2)
                Key(Part(Of TextBox)(f, "TextBox_Hotkey_Group1"), Keys.F11 Or Keys.Alt)
                Key(f, Keys.Escape)
                Assert.False(f.m_bHotkeyConfiguration)
                ' The absence of a Hotkey1_Key value shows that the cancelled change wrote
                ' nothing.
                Assert.Null(Registry.CurrentUser.OpenSubKey(RaceKey).GetValue("Hotkey1_Key"))
                Assert.Equal("<CTRL> + F8", List(f).Items(2).Text)
                PressHotKey("Group1")
                Assert.True(Module1.m_bGroup1Active)
                ' So does saving with no key pressed.
                Edit(f, 2)
                Click(f, "Button_CloseHotkeyConfiguration")
                ' The flag is cleared by hand, so the press that follows proves the hotkey still
                ' arms the group.
                Module1.m_bGroup1Active = False
                PressHotKey("Group1")
                Assert.True(Module1.m_bGroup1Active)
            End Sub)
    End Sub

    ''' <summary>
    ''' Ctrl+K first asks for a white sheet and then reports success. Each handler records feature 7
    ''' at the moment its box appears (-1 before calibration, 0 after) and is written next to that
    ''' box's text. The handler for the second box is registered from inside the first.
    ''' </summary>
    <Fact>
    Public Sub CtrlK_CalibratesWithAWhiteSheet()
        Run(Sub(f)
                Dim asked As New List(Of String)
                Answer(AddressOf IsMessageBox, Sub(b)
                                                   asked.Add(Feature(7) & ":" & Confirm(b))
                                                   Answer(AddressOf IsMessageBox, Sub(b2) asked.Add(Feature(7) & ":" & Confirm(b2)))
                                               End Sub)
                Key(f, Keys.K Or Keys.Control)
                Assert.Equal({"-1:Please put a white sheet of paper under the camera.", "0:White calibration succeeded."}, asked)
                ' The window must still be topmost after calibration.
                Assert.True(f.TopMost)
            End Sub)
    End Sub

    ''' <summary>
    ''' Ctrl+L toggles the camera LED, which is polled for up to 3 seconds after each step. The
    ''' light starts on, stays off across a profile snap and only comes back on with the next
    ''' toggle.
    ''' </summary>
    <Fact>
    Public Sub CtrlL_SwitchesTheLight_AndProfilesLeaveItSo()
        Run(Sub(f)
                Dim light = Function(v As Integer) WaitFor(Function() Cam(f).GetLEDStatus() = v, 3000)
                Assert.True(light(1))
                Key(f, Keys.L Or Keys.Control)
                Assert.True(light(0))
                ' Profile 2 wants the light on; the hand's choice stays.
                Snap(f, Sub() DoubleClick(f, 4))
                Assert.True(light(0))
                Key(f, Keys.L Or Keys.Control)
                Assert.True(light(1))
            End Sub)
    End Sub

    ''' <summary>
    ''' F1 builds the help address with extra URL info, which is first checked directly. An
    ''' executable is then planted at the path the address maps to, under a folder put first in
    ''' PATH, and the test waits for that executable to run.
    ''' </summary>
    <Fact>
    Public Sub F1_OpensTheHelpAddress()
        Dim path = Environment.GetEnvironmentVariable("PATH")
        Dim opener = IO.Path.Combine(Docs, "opener")
        ' PATH belongs to the whole process, so Finally restores it even when an assertion fails.
        Try
            Run(Sub(f)
                    Dim infos = CStr(Call_(f, "GetAdditionalURLInfos"))
                    Assert.Equal("&app=sceye-RACE&lang=" & Module1.g_Language.GetCurrentLanguageName() & "&sversion=" & GetType(Form1).Assembly.GetName().Version.ToString().Replace(".", "") & "&snr=10042317", infos)
                    ' Mono opens an address as a program found along PATH: here one that notes it was opened.
                    Dim page = IO.Path.Combine(opener, "http:", "www.help-portal.example", "sceye_oms", "default.aspx?service_id=15&group_id=233&Version=2" & infos)
                    ' The slashes in the address turn each part into a nested folder, and the last
                    ' part becomes the script file itself.
                    Directory.CreateDirectory(IO.Path.GetDirectoryName(page))
                    ' The script only creates a marker file next to itself, which the wait below
                    ' looks for.
                    File.WriteAllText(page, "#!/bin/sh" & vbLf & "touch """ & page & ".opened""" & vbLf)
                    Tool("chmod", "+x """ & page & """")
                    Environment.SetEnvironmentVariable("PATH", opener & ":" & path)
                    Key(f, Keys.F1)
                    Assert.True(WaitFor(Function() File.Exists(page & ".opened")))
                End Sub)
        Finally
            Environment.SetEnvironmentVariable("PATH", path)
        End Try
    End Sub

    ''' <summary>A special feature the running camera stand-in was given last (-1: never).</summary>
    Private Function Feature(index As Integer) As Integer
        ' Reads a private static field of the camera class through reflection, then that object's
        ' dictionary of features; an index that is not in the dictionary gives -1.
        Dim camera = GetType(SC_MVCam1).GetField("active", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Dim features = Part(Of Dictionary(Of Integer, Integer))(camera, "features")
        Return If(features.ContainsKey(index), features(index), -1)
    End Function
End Class

Imports Microsoft.Win32
Imports Telerik.WinControls.UI

''' <summary>
''' Each test starts its own Host, so the settings key and the camera menu keys it touches are put
''' back when the Using block ends.
''' </summary>
Public Class ProfileTests

    ''' <summary>The settings of a first start: the seven built-in profiles among them.</summary>
    Private Shared Sub FirstRunSettings(ByVal k As RegistryKey)
        ' The key handed in is not used; the program's own defaults writer fills the settings key.
        ' Host calls this seed after it has written CurrentVersion and before it writes
        ' ArchiveFolder, so the test's temp archive replaces any default folder the seed wrote.
        Call New AlriRio.ClsSettings().SetDefaultRegistrySettings()
    End Sub

    <Fact>
    Public Sub ProfileButtons_LoadTheirCameraSettings()
        ' The defaults have to be present before the form starts, because the profile buttons load
        ' the profiles the seed wrote.
        Using h As New Host(AddressOf FirstRunSettings)
            ' button: colour mode, resolution (x 100 dpi), compression of its profile
            Dim expected As New Dictionary(Of String, Integer()) From {
                {"Profile_Color_normal", {1, 3, 7}}, {"Profile_Grey_Normal", {2, 3, 7}}, {"Profile_BW_normal", {3, 3, 7}},
                {"Profile_Color_small", {1, 2, 4}}, {"Profile_Grey_Small", {2, 2, 4}}, {"Profile_BW_small", {3, 3, 4}},
                {"Profile_Color_Image", {1, 3, 5}}}
            ' The resolution is in hundreds of dpi. For example, Profile_Grey_Small expects {2, 2,
            ' 4}: colour mode 2, 200 dpi and compression 4, which matches the 200 dpi of profile 4
            ' in RulesTests.
            For Each p As KeyValuePair(Of String, Integer()) In expected
                h.Part(Of RadButtonElement)(p.Key).PerformClick()
                ' CameraState(0) supplies the first two values and CameraState(1)(6) the
                ' compression. The condition reads the camera afresh on every poll, for up to 3 s,
                ' because the click reaches the camera through the form and not at once.
                Host.WaitFor(Function() p.Value.SequenceEqual({h.CameraState(0)(0), h.CameraState(0)(1), h.CameraState(1)(6)}), 3000)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub CameraMenu_ChangesAreStoredInTheSettings()
        Using h As New Host()
            Host.Pump(1500)
            ' The key goes to the camera control's OnKeyDown. The wait below expects it to move
            ' Brightness away from the first-start default of 65536.
            h.Press(Keys.Add)
            ' CamMenuItem searches ToolStrip1 one level at a time, including the drop-down
            ' submenus, so nested entries are found by name.
            h.CamMenuItem("LaserOffToolstripMenuItem").PerformClick()
            Host.WaitFor(Function() Stored("Brightness") <> "65536" AndAlso Stored("LaserSwitch") = "0")
            ' The brightness is taken after the keypress has settled, so the checks below show
            ' that the later colour and dpi changes leave it alone.
            Dim strBrightness As String = Stored("Brightness")

            h.CamMenuItem("GraustufenToolStripMenuItem").PerformClick()
            h.CamMenuItem("DPI200ToolstripMenuItem").PerformClick()
            ' The registry holds the values as strings. Grey is colour mode 2, the same mode the
            ' grey profiles give the camera.
            Host.WaitFor(Function() Stored("Colormode") = "2" AndAlso Stored("DPI") = "200")
            ' what the menu did not change stays as it was
            Assert.Equal(strBrightness, Stored("Brightness"))
            Assert.Equal("0", Stored("LaserSwitch"))
        End Using
    End Sub

    <Fact>
    Public Sub CameraMenu_WhiteBalanceOffCalibratesWhite()
        Using h As New Host()
            Host.Pump(1500)
            Dim messages As New List(Of String)
            ' The handler for the first message box registers the handler for the second before it
            ' clicks OK. The second box therefore finds a waiting handler, and both texts are
            ' collected in the order they appear.
            Host.Answer(AddressOf Host.IsMessageBox,
                        Sub(f)
                            messages.Add(Host.MessageText(f))
                            Host.Answer(AddressOf Host.IsMessageBox, Sub(f2)
                                                                          messages.Add(Host.MessageText(f2))
                                                                          Host.Click(f2, "OK")
                                                                      End Sub)
                            Host.Click(f, "OK")
                        End Sub)
            h.CamMenuItem("AutomWeißabgleichToolStripMenuItem").PerformClick()
            Host.WaitFor(Function() messages.Count = 2)
            Dim language As Object = h.Part(Of Object)("gLanguage")
            ' GetText is called by reflection on the program's language object with the token and
            ' an empty second argument. The expected texts then follow whatever language the
            ' program loaded.
            Dim text As Func(Of String, String) = Function(token) CStr(language.GetType().GetMethod("GetText").Invoke(language, {token, ""}))
            Assert.Equal({text("WhiteCalibration1_Text"), text("WhiteCalibration2_Text")}, messages)
            Assert.Equal(0, h.CameraState(1)(7))   ' automatic white balance off
        End Using
    End Sub

    Private Shared Function Stored(ByVal strSetting As String) As String
        ' Each setting is a subkey of its own with its data under "Value", as Host writes
        ' ArchiveFolder. A setting with no subkey gives Nothing.
        Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(Host.AppKey & "\" & strSetting)
            Return If(k Is Nothing, Nothing, CStr(k.GetValue("Value")))
        End Using
    End Function

End Class

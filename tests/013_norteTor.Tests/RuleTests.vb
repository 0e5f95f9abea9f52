Imports System.IO
Imports Microsoft.Win32
Imports norteTor
Imports SC_MVCAM1Lib

''' <summary>The rules the jobs rest on: profiles and their storage, rows and slots, the names of delivered files.</summary>
Public Class RuleTests

    ''' <summary>
    ''' 20753 goes in as one bit array, and the properties read single settings out of it.
    ''' </summary>
    <Fact>
    Public Sub ProfileSettings_FromABitArray_AndCopiesStandAlone()
        ' 20753 = 1 + 16 + 256 + 4096 + 16384: colour, 200 dpi, no filter, laser, auto-crop; bit 13 (light) unset.
        Dim p As New clsProfileSettings(20753)
        ' AutoBrightness is expected at -1 for this bit array, next to the six settings the bits
        ' carry.
        Assert.Equal({1, 200, 0, 1, 0, 1, -1}, {p.Colormode, p.DPI, p.Filter, p.Laser, p.Light, p.AutoCrop, p.AutoBrightness})
        ' Clone gives a separate object, so setting DPI 400 on the copy leaves the original at
        ' 200.
        Dim copy = p.Clone()
        copy.DPI = 400
        Assert.Equal(200, p.DPI)
        ' The texts come from the host only.
        Assert.Equal(", , ", p.ToString())
        ' The handler answers every text request with its default text d; without one, ToString
        ' has only the separators, as the line above checks.
        AddHandler copy.GetLngText, Sub(id As String, d As String, ByRef t As String) t = d
        Assert.Equal("400 dpi, color, auto-crop", copy.ToString())
        ' ToString2 also names filter, laser and light, which ToString leaves out.
        Assert.Equal("400 dpi, color, no filter, auto-crop, laser on, light off", copy.ToString2())
        ' A DPI of -1, as empty slots carry, makes ToString return an empty string.
        copy.DPI = -1
        Assert.Equal("", copy.ToString())
    End Sub

    <Fact>
    Public Sub ProfileStorage_WritesTwelveDefaults_KeepsWhatIsSet_ClearEmptiesOne()
        ' OnUi keeps and restores the registry key, so deleting it here only affects this test.
        OnUi(Sub()
                 Registry.CurrentUser.DeleteSubKeyTree(RaceKey, False)
                 Dim storage As New clsProfileStorage
                 ' A new storage on a missing key writes twelve subkeys, Profile_00 to Profile_11;
                 ' names are lowercased before comparing, so the case the storage writes does not
                 ' matter.
                 Assert.Equal(Enumerable.Range(0, 12).Select(Function(i) "profile_" & i.ToString("00")), Registry.CurrentUser.OpenSubKey(RaceKey).GetSubKeyNames().Select(Function(n) n.ToLowerInvariant()).OrderBy(Function(n) n))
                 Assert.Equal({"#!#Profilename4#!#", "1", "300"}, {RegValue(4, "ProfileName"), RegValue(4, "TransferMode"), RegValue(4, "DPI")})
                 Assert.Equal({"-1", "-1"}, {RegValue(11, "Group"), RegValue(11, "DPI")})

                 ' The settings dictionary read by a fresh storage must equal the one written with
                 ' SetItem, so every changed field survives the registry round trip.
                 Dim p = storage.GetItem(11).Clone()
                 p.ProfileName = "eleven"
                 p.PathExternalApp = "/usr/bin/true"
                 p.Colormode = 2
                 storage.SetItem(11, p)
                 Dim again As New clsProfileStorage
                 Assert.Equal(p.m_dictSettings, again.GetItem(11).m_dictSettings)

                 ' Clear(10) empties one slot; a new storage then reads it as "- leer -", group 1,
                 ' key number 0, DPI -1.
                 again.Clear(10)
                 Dim cleared = New clsProfileStorage().GetItem(10)
                 Assert.Equal({"- leer -", "1", "0", "-1"}, {cleared.ProfileName, CStr(cleared.Group), CStr(cleared.KeyNumber), CStr(cleared.DPI)})
             End Sub)
    End Sub

    <Fact>
    Public Sub Rows_MapToProfileSlots_AndSetTheCamera()
        Run(Sub(f)
                ' Each pair is a list row and the slot it selects: rows 1, 3 and 5 give slots 0, 1
                ' and 3, row 12 gives 10, and rows 2 and 0 then also leave slot 10.
                For Each rowSlot In {({3, 1}), ({1, 0}), ({5, 3}), ({12, 10}), ({2, 10}), ({0, 10})}
                    Row(f, rowSlot(0))
                    Assert.Equal(rowSlot(1), f.m_iSelectedProfile)
                Next
                Row(f, 4)
                ' Row 4's profile must reach the camera: GetInternalState type 0 reports 3 for
                ' both colour mode and resolution.
                Assert.True(WaitFor(Function() CameraState(f, 0)(0) = 3 AndAlso CameraState(f, 0)(1) = 3))
                ' Painting the list again and again leaves each profile one handler for its texts.
                For i = 1 To 3
                    List(f).Refresh()
                    Pump(50)
                Next
                ' The backing field GetLngTextEvent of slot 2 must still hold a single delegate
                ' after three repaints.
                Dim handlers = DirectCast(GetType(clsProfileSettings).GetField("GetLngTextEvent", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f.m_storage.GetItem(2)), [Delegate])
                Assert.Equal(1, handlers.GetInvocationList().Length)
            End Sub)
    End Sub

    <Fact>
    Public Sub Delivery_RenamesTheFileByTheProfilesColourMode()
        Dim script = MakeScript("rename.sh")
        Run(Sub(f)
                Row(f, 3)
                Dim p = f.m_storage.GetItem(1)
                p.PathExternalApp = script
                ' transfer mode, colour mode, file given -> file delivered: a TIFF in black and white, else a JPEG
                For Each c In {({"1", "3", "a.jpg", "a.tif"}), ({"1", "1", "b.tif", "b.jpg"}), ({"4", "2", "c.tif", "c.jpg"}), ({"4", "3", "d.jpg", "d.tif"}), ({"4", "2", "e.jpg", "e.jpg"})}
                    p.TransferMode = CInt(c(0))
                    p.Colormode = CInt(c(1))
                    Dim given = Path.Combine(Docs, c(2))
                    File.WriteAllText(given, "picture")
                    File.Delete(script & ".out")
                    ' The current camera object is read from the private static field active;
                    ' pubFireNotifyImageReady hands it the given file as a delivered picture.
                    Dim camera = DirectCast(GetType(SC_MVCam1).GetField("active", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing), SC_MVCam1)
                    camera.pubFireNotifyImageReady(given)
                    Dim delivered = Path.Combine(Docs, c(3))
                    ' Mode 1 delivers through the clipboard's file drop list; mode 4 runs the
                    ' script, whose .out file then holds the delivered path.
                    If p.TransferMode = 1 Then
                        Assert.True(WaitFor(Function() If(Clipboard.GetFileDropList(), New Specialized.StringCollection).Contains(delivered)), String.Join(",", c))
                    Else
                        Assert.True(WaitFor(Function() File.Exists(script & ".out")), String.Join(",", c))
                        Assert.Equal(delivered, File.ReadAllText(script & ".out"))
                    End If
                    Assert.True(File.Exists(delivered))
                    File.Delete(delivered)
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub Snapshot_WithoutCamera_SaysSoInTheTray()
        Run(Sub(f)
                ' With the camera exited, a double-click only writes the refusal into the tray
                ' text and the transfer form stays hidden.
                Cam(f).ExitControl()
                Pump(200)
                DoubleClick(f, 4)
                Assert.Equal("Sceye snapshot: no snapshot (camera not ready).", TrayText())
                Assert.False(Field(Of Form)("m_frmTransfer").Visible)
            End Sub)
    End Sub
End Class

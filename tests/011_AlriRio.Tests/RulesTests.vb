Imports System.Globalization
Imports System.IO
Imports Microsoft.Win32
Imports AlriRio

''' <summary>
''' These tests drive ClsSettings and ClsRegistry directly, or call Form2's private methods through
''' Host, and check the rules behind settings, profiles, archive folders and file names.
''' </summary>
Public Class RulesTests

    ''' <summary>Runs body as on a first start (no settings of 011) of an installation in the given language;
    ''' afterwards the keys and the default archive folder are as before.</summary>
    Private Shared Sub FirstRun(ByVal strInstallLanguage As String, ByVal body As Action)
        ' The copies are taken before anything is changed, and the Finally block restores them
        ' even when an assert in body fails. They include the machine-wide Sceye5 key, because the
        ' install language is written there.
        Dim saved() As RegistryCopy = {New RegistryCopy(Registry.CurrentUser, Host.AppKey), New RegistryCopy(Registry.CurrentUser, "Software\Telratro\sceye5\Twain\Language"), New RegistryCopy(Registry.LocalMachine, "Software\Telratro\Sceye5")}
        Dim strArchive As String = New ClsGetPaths().PersonalFolder & "sceye"
        ' Whether the default archive folder existed is recorded first, so afterwards only a
        ' folder the body made is deleted.
        Dim bArchive As Boolean = Directory.Exists(strArchive)
        Try
            ' Passing False means a missing key is not an error. ClsSettings then sees no settings
            ' at all, as on a first start.
            Registry.CurrentUser.DeleteSubKeyTree(Host.AppKey, False)
            Registry.LocalMachine.CreateSubKey("Software\Telratro\Sceye5").SetValue("Installlanguage", strInstallLanguage)
            body()
        Finally
            For Each copy As RegistryCopy In saved
                copy.Restore()
            Next
            If Not bArchive AndAlso Directory.Exists(strArchive) Then Directory.Delete(strArchive, True)
        End Try
    End Sub

    <Fact>
    Public Sub Settings_FirstRunWritesTheDefaultsInTheInstallLanguage()
        FirstRun("1033", Sub()
                             Dim s As New ClsSettings()
                             ' The key was just deleted, so the settings report that nothing is
                             ' present until SetDefaultRegistrySettings runs.
                             Assert.False(s.m_RegistrySettingsPresent)
                             s.SetDefaultRegistrySettings()
                             s.LoadSettingsFromReg()
                             Assert.Equal("English", s.Language)
                             Assert.Equal(New ClsGetPaths().PersonalFolder & "sceye", s.ArchiveFolder)
                             Assert.True(Directory.Exists(s.ArchiveFolder))
                             ' Colour mode 3, 300 dpi and compression 7 are the same triple that
                             ' Profile_BW_normal gives the camera in ProfileTests ({3, 3, 7}, with
                             ' the resolution in hundreds of dpi).
                             Assert.Equal({65536, 3, 300, 7, 2, 20}, {s.Brightness, s.Colormode, s.SnapshotResolution, s.SnapshotCompression, s.SnapshotFilter, s.Contrast})
                             Assert.True(s.AutoClose)
                             Assert.False(s.AutoCloseAfterPDF)
                             ' A new ClsSettings is used so that the flag comes from the registry
                             ' just written, not from the object that wrote it.
                             Assert.True(New ClsSettings().m_RegistrySettingsPresent)
                         End Sub)
    End Sub

    <Fact>
    Public Sub Profiles_LoadSaveAndDeleteRenumbersTheOnesAfter()
        FirstRun("1031", Sub()
                             Dim s As New ClsSettings()
                             s.SetDefaultRegistrySettings()
                             s.LoadSettingsFromReg()
                             ' Profiles are numbered from 1. Index 4 holds the colour email
                             ' profile: colour mode 1, 200 dpi, compression 4, filter 2.
                             s.LoadFromProfile(4)
                             Assert.Equal("email profile - color", s.ProfileName)
                             Assert.Equal({1, 200, 4, 2}, {s.Colormode, s.SnapshotResolution, s.SnapshotCompression, s.SnapshotFilter})

                             ' a new profile goes after the seven built-in ones
                             s.ProfileName = "mine"
                             s.SnapshotResolution = 400
                             s.SelectionType = 1
                             s.LEDSwitch = False
                             ' -1 asks for the next free index. With the seven built-in profiles
                             ' in 1 to 7, the new one lands at 8.
                             s.SaveToProfile(-1)
                             Dim reg As New ClsRegistry()
                             Assert.Equal("mine", reg.GetProfileName(8))

                             ' deleting profile 2 moves every later one down by one
                             s.DeleteProfile(2)
                             ' Deleting 2 renumbers the rest: old 3 becomes 2, old 8 ("mine")
                             ' becomes 7, and the next free index drops back from 9 to 8.
                             Assert.Equal("normal profile - black&white", reg.GetProfileName(2))
                             Assert.Equal("mine", reg.GetProfileName(7))
                             Assert.Equal(8, reg.GetNextFreeProfileIndex())
                             ' SelectionType is reset before the load, so the 1 read back can only
                             ' have come from profile 7.
                             s.SelectionType = 0
                             s.LoadFromProfile(7)
                             Assert.Equal({400, 1}, {s.SnapshotResolution, s.SelectionType})
                             Assert.False(s.LEDSwitch)

                             ' deleting the last profile leaves the others as they are
                             s.DeleteProfile(7)
                             ' The image profile, 7 at the start and 6 after the first deletion,
                             ' stays at 6. The next free index becomes 7.
                             Assert.Equal("image profile", reg.GetProfileName(6))
                             Assert.Equal(7, reg.GetNextFreeProfileIndex())
                         End Sub)
    End Sub

    <Fact>
    Public Sub ArchiveFolder_TakesFoldersOfThisMachineElseTheSettingsFolder()
        Using h As New Host()
            Dim other As String = Host.TempDir()
            Try
                Dim folders As LogicNP.FolderViewControl.FolderView = h.Part(Of LogicNP.FolderViewControl.FolderView)("FolderView1")
                ' The second argument True stores the folder in the settings as well. The folder
                ' tree is expected to select it.
                h.Call("SetArchiveFolder", other, True)
                Assert.Equal(other, h.Part(Of String)("strArchiveFolder"))
                Assert.Equal(other, h.Part(Of ClsSettings)("gSettings").ArchiveFolder)
                Assert.Equal(other, folders.SelectedNode.Path)

                ' a relative path, or one that can't be made, is no archive folder: the settings' folder stays
                h.Call("SetArchiveFolder", h.Archive.Substring(1), False)
                Assert.Equal(other, h.Part(Of String)("strArchiveFolder"))
                h.Call("SetArchiveFolder", "/proc/alririo", False)
                Assert.Equal(other, h.Part(Of String)("strArchiveFolder"))

                ' a folder clicked in the tree (action 38) is taken without changing the settings
                h.Call("RibbonAction", 38, h.Archive)
                Assert.Equal(h.Archive, h.Part(Of String)("strArchiveFolder"))
                Assert.Equal(other, h.Part(Of ClsSettings)("gSettings").ArchiveFolder)
            Finally
                ' Host.Dispose removes its own archive folder, but not this extra folder, so the
                ' test deletes it here.
                Directory.Delete(other, True)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AutosaveNames_AreTheTimeInTheArchiveFolderWithTheChosenExtension()
        Using h As New Host()
            ' The archive is still empty, so a non-recursive delete is enough. The call below must
            ' then create the folder again.
            Directory.Delete(h.Archive)
            ' The stamp has whole seconds only, so the lower bound is moved back by one second to
            ' allow for truncation.
            Dim before As DateTime = DateTime.Now.AddSeconds(-1)
            Dim strName As String = CStr(h.Call("GenerateAutoSaveFilename", True, True))
            Assert.True(Directory.Exists(h.Archive))
            Assert.StartsWith(h.Archive & "\", strName)
            Assert.EndsWith(".tiff", strName)
            ' The stamp is the 19 characters after the separator: 14 digits (4+2+2+2+2+2) and 5
            ' hyphens in yyyy-MM-dd-HH-mm-ss.
            Dim stamp As DateTime = DateTime.ParseExact(strName.Substring(h.Archive.Length + 1, 19), "yyyy-MM-dd-HH-mm-ss", CultureInfo.InvariantCulture)
            Assert.InRange(stamp, before, DateTime.Now)

            Registry.CurrentUser.CreateSubKey(Host.AppKey & "\AlternativeFileExtension").SetValue("Value", "1")
            ' With "1" the extension becomes .tif. With False as the second argument the name
            ' comes without the folder, so the anchored pattern matches the whole result.
            Assert.Matches("^\d{4}-\d\d-\d\d-\d\d-\d\d-\d\d\.tif$", CStr(h.Call("GenerateAutoSaveFilename", True, False)))
        End Using
    End Sub

End Class

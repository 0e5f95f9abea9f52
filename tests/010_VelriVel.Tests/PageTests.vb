Imports System.IO
Imports System.IO.Compression
Imports System.Reflection
Imports Telerik.WinControls.UI

''' <summary>What the window does with the captured pages: merge, split, rename, delete, open, send by e-mail.</summary>
Public Class PageTests

    ''' <summary>
    ''' Selects each thumbnail whose text is listed and deselects all others, so selections from
    ''' earlier steps do not carry over.
    ''' </summary>
    Private Shared Sub SelectPages(ByVal v As Velri, ByVal ParamArray names As String())
        For Each t As Atalasoft.Imaging.WinControls.Thumbnail In v.Member(Of Atalasoft.Imaging.WinControls.ThumbnailView)("FileThumb").Items
            t.Selected = names.Contains(t.Text)
        Next
    End Sub

    <Fact>
    Public Sub MergeAndSplit_TheSelectedPagesBecomeOneDocument_AndItsPagesSinglePagesAgain()
        Using v As New Velri(bStart:=False)
            Velri.AddPage("Akte 001.tif")
            ' The second argument is the page count. "Akte 002.tif" has two pages, so merging it
            ' with the one-page "Akte 001.tif" gives 1 + 2 = 3.
            Velri.AddPage("Akte 002.tif", 2)
            Velri.AddPage("Akte 003.tif")
            ' Started only after the pages are placed, so they are listed from the start.
            v.Start()

            SelectPages(v, "Akte 001.tif", "Akte 002.tif")
            ' Ctrl+Z merges the selected pages into one file. It is named after the first page,
            ' with the total in brackets, and the source files disappear.
            v.Key(Keys.Z Or Keys.Control)
            Velri.WaitFor(Function() v.Thumbs().Contains("Akte 001 [3 pages].tif"))
            Assert.Equal({"Akte 001 [3 pages].tif", "Akte 003.tif"}, Velri.Pages())
            Assert.Equal(3, Velri.PageCount(Path.Combine(Velri.WorkFolder, "Akte 001 [3 pages].tif")))

            SelectPages(v, "Akte 001 [3 pages].tif")
            ' Split writes each page as its own file. The name is the part before the bracket plus
            ' _001, _002, _003.
            v.Member(Of ToolStripMenuItem)("CtxMenu_SplitPages").PerformClick()
            Velri.WaitFor(Function() v.Thumbs().Length = 4)
            Assert.Equal({"Akte 001_001.tif", "Akte 001_002.tif", "Akte 001_003.tif", "Akte 003.tif"}, Velri.Pages())
            Assert.Equal(1, Velri.PageCount(Path.Combine(Velri.WorkFolder, "Akte 001_003.tif")))
        End Using
    End Sub

    <Fact>
    Public Sub Split_ASecondDocumentOfTheSameName_KeepsThePagesOfTheFirstSplit()
        Using v As New Velri(bStart:=False)
            Velri.AddPage("Akte 001.tif")
            Velri.AddPage("Akte 002.tif", 2)
            ' Its name before the bracket equals that of the first merge's result, so both splits
            ' would claim "Akte 001_00n.tif".
            Velri.AddPage("Akte 001 [2 pages].tif", 2)   ' a capture of two pages under the same name
            v.Start()

            SelectPages(v, "Akte 001.tif", "Akte 002.tif")
            v.Key(Keys.Z Or Keys.Control)
            Velri.WaitFor(Function() v.Thumbs().Contains("Akte 001 [3 pages].tif"))
            SelectPages(v, "Akte 001 [3 pages].tif")
            v.Member(Of ToolStripMenuItem)("CtxMenu_SplitPages").PerformClick()
            ' The merged file vanishing is the sign that the split has finished.
            Velri.WaitFor(Function() Not v.Thumbs().Contains("Akte 001 [3 pages].tif"))
            Dim firstSplit As String() = {"Akte 001_001.tif", "Akte 001_002.tif", "Akte 001_003.tif"}
            ' Bytes of the first split's files, kept to show that the second split overwrites none
            ' of them.
            Dim before As Byte()() = firstSplit.Select(Function(f) File.ReadAllBytes(Path.Combine(Velri.WorkFolder, f))).ToArray()

            SelectPages(v, "Akte 001 [2 pages].tif")
            v.Member(Of ToolStripMenuItem)("CtxMenu_SplitPages").PerformClick()
            Velri.WaitFor(Function() Not v.Thumbs().Contains("Akte 001 [2 pages].tif"))
            ' The short names are taken, so the second split names its pieces after the full file
            ' name, "Akte 001 [2 pages].tif_001.tif". Ordinal order puts these first, since a
            ' space (0x20) sorts before "_" (0x5F).
            Assert.Equal({"Akte 001 [2 pages].tif_001.tif", "Akte 001 [2 pages].tif_002.tif", "Akte 001_001.tif", "Akte 001_002.tif", "Akte 001_003.tif"},
                         Velri.Pages().OrderBy(Function(f) f, StringComparer.Ordinal))
            Assert.Equal(before, firstSplit.Select(Function(f) File.ReadAllBytes(Path.Combine(Velri.WorkFolder, f))).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub Merge_APageThatCannotBeRead_IsLeftOut_AndKept()
        Using v As New Velri(bStart:=False)
            Velri.AddPage("Akte 001.tif")
            Velri.AddPage("Akte 002.tif")
            Velri.AddPage("Akte 003.tif")
            ' A zero-byte file cannot be read as a TIFF. The merge must leave it out and leave it
            ' in the folder.
            File.WriteAllBytes(Path.Combine(Velri.WorkFolder, "Akte 002.tif"), {})   ' what a failed save leaves behind
            v.Start()

            SelectPages(v, "Akte 001.tif", "Akte 002.tif", "Akte 003.tif")
            v.Key(Keys.Z Or Keys.Control)
            Velri.WaitFor(Function() v.Thumbs().Contains("Akte 001 [2 pages].tif"))
            ' Only the two readable pages are merged, 1 + 1 = 2, under the first page's name. The
            ' unreadable file remains beside it.
            Assert.Equal({"Akte 001 [2 pages].tif", "Akte 002.tif"}, Velri.Pages())
        End Using
    End Sub

    <Fact>
    Public Sub Rename_F2AndTheContextMenu_RenameThePage_ATakenNameOrANameWithAFolderIsRefused()
        Using v As New Velri(bStart:=False)
            Velri.AddPage("Akte 001.tif")
            Velri.AddPage("Akte 002.tif")
            v.Start()
            ' Registers an answer for the rename dialog that types the name without extension and
            ' presses OK. ".tif" is expected to be added.
            Dim rename As Action(Of String) = Sub(strName) Velri.Answer("Datei umbenennen", Sub(f)
                                                                                               f.Controls.Find("TextBox_Filename", True)(0).Text = strName
                                                                                               Velri.Press(f, "OK")
                                                                                           End Sub)
            SelectPages(v, "Akte 001.tif")
            rename("Vertrag")
            v.Key(Keys.F2)
            Velri.WaitFor(Function() v.Thumbs().Contains("Vertrag.tif"))

            SelectPages(v, "Akte 002.tif")
            rename("Rechnung")
            v.Member(Of ToolStripMenuItem)("CtxMenu_RenameFile").PerformClick()
            Velri.WaitFor(Function() v.Thumbs().Contains("Rechnung.tif"))
            Assert.Equal({"Rechnung.tif", "Vertrag.tif"}, Velri.Pages())
            Assert.True(File.Exists(Path.Combine(Velri.WorkFolder, "thumbs", "Rechnung.tif")))

            SelectPages(v, "Rechnung.tif")
            ' For each refused name, both the rename answer and the error-dialog answer are
            ' registered before F2. bRefused records that the error dialog appeared, and the page
            ' list must stay unchanged.
            For Each strRefused As String In {"Vertrag", "thumbs/Akte"}   ' a taken name, a name with a folder
                Dim bRefused As Boolean = False
                rename(strRefused)
                Velri.Answer("Fehler", Sub(f)
                                           bRefused = True
                                           Velri.Press(f)
                                       End Sub)
                v.Key(Keys.F2)
                Assert.True(bRefused)
                Assert.Equal({"Rechnung.tif", "Vertrag.tif"}, Velri.Pages())
            Next
        End Using
    End Sub

    <Fact>
    Public Sub DeleteAndOpen_DeleteRemovesTheSelectedPage_ViewAndADoubleClickShowThePageInTheInstalledViewer()
        Using v As New Velri(bStart:=False)
            Velri.AddPage("Akte 001.tif")
            Velri.AddPage("Akte 002.tif")
            Dim strInstall As String = v.NewFolder("install")
            ' The viewer program is expected in the "app" subfolder of the install folder.
            Dim strViewer As String = Path.Combine(Directory.CreateDirectory(Path.Combine(strInstall, "app")).FullName, "sceye-viewer.exe")
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sceye-viewer.exe"), strViewer)   ' where the install script puts it
            ' Within this block the window looks for its viewer under strInstall.
            Using New Velri.InstallPath(strInstall)
                v.Start()
                SelectPages(v, "Akte 001.tif")
                v.Key(Keys.Delete)
                Assert.Equal({"Akte 002.tif"}, Velri.Pages())
                Assert.Equal({"Akte 002.tif"}, v.Thumbs())

                SelectPages(v, "Akte 002.tif")
                Dim thumbs As Control = v.Member(Of Control)("FileThumb")
                ' Looks through the X window tree for a window name ending in the file name. The
                ' trailing quote matches the closing quote that xwininfo puts around names.
                Dim shown As Func(Of Boolean) = Function() Tool("xwininfo", "-root -tree").Contains("Akte 002.tif""")   ' the viewer's title: its file
                ' Two ways to open the page: the View ribbon button, and a double-click raised by
                ' invoking the protected OnMouseDoubleClick through reflection (left button, two
                ' clicks at 10, 10).
                For Each open As Action In {Sub() v.Element(Of RadButtonElement)("RButton_View").PerformClick(),
                                            Sub() GetType(Control).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(thumbs, {New MouseEventArgs(MouseButtons.Left, 2, 10, 10, 0)})}
                    open()
                    Try
                        Velri.WaitFor(shown)
                        ' Exactly one viewer process must run from the install folder.
                        Assert.Single(SettingsTests.ProcessesOf(strInstall))
                    Finally
                        ' Kills every viewer process even when an assertion fails, so the next way
                        ' of opening starts with none running.
                        For Each iId As Integer In SettingsTests.ProcessesOf(strInstall)
                            Process.GetProcessById(iId).Kill()
                        Next
                    End Try
                    ' Waits for the window to close, so the second way cannot pass on the first
                    ' viewer's window.
                    Velri.WaitFor(Function() Not shown())
                    ' The main window must survive its viewer being killed.
                    Assert.False(v.Form.IsDisposed)
                Next
            End Using
        End Using
    End Sub

    ''' <summary>The zip the message carries (the stand-in's .eml in the outbox: base64 attachments).</summary>
    Private Shared Function MailedZip(ByVal strOutbox As String, ByRef strSubject As String) As ZipArchive
        ' The outbox must hold exactly one file, the message.
        Dim strMail As String = File.ReadAllText(Directory.GetFiles(strOutbox).Single())
        ' The subject is the rest of the header line after "Subject: ", which is 9 characters
        ' long.
        strSubject = strMail.Split({vbCrLf}, StringSplitOptions.None).First(Function(l) l.StartsWith("Subject: ")).Substring(9)
        ' The attachment's base64 text starts after the blank line (CRLF CRLF, +4) that follows
        ' the header naming Name_docs.zip. It runs to the next "--" boundary, a sequence that
        ' base64 text never contains.
        Dim iStart As Integer = strMail.IndexOf(vbCrLf & vbCrLf, strMail.IndexOf("filename=""Name_docs.zip""")) + 4
        Return New ZipArchive(New MemoryStream(Convert.FromBase64String(strMail.Substring(iStart, strMail.IndexOf("--", iStart) - iStart))))
    End Function

    <Fact>
    Public Sub EMail_ThePagesAreZippedIntoTheMessage_AndDeletedWhenTheUserSaysSo()
        Using v As New Velri(bStart:=False)
            Velri.AddPage("Akte 001.tif", 2)
            Velri.AddPage("Akte 002.tif")
            Dim page1 As Byte() = File.ReadAllBytes(Path.Combine(Velri.WorkFolder, "Akte 001.tif"))
            Dim strOutbox As String = v.NewFolder("outbox")
            ' Points the message outbox at the new folder. The Finally clears the variable again
            ' so later tests are unaffected.
            Environment.SetEnvironmentVariable("MAPI_OUTBOX", strOutbox)
            Try
                v.Start()
                Velri.Answer("Delete pages", Sub(f) Velri.Press(f, "Yes"))
                ' Ctrl+E with nothing selected sends every page, and "Yes" is given to deleting
                ' them afterwards.
                v.Key(Keys.E Or Keys.Control)

                Dim strSubject As String = Nothing
                Using zip As ZipArchive = MailedZip(strOutbox, strSubject)
                    Assert.Equal("Documents Name", strSubject)
                    Assert.Equal({"Akte 001.tif", "Akte 002.tif"}, zip.Entries.Select(Function(e) e.FullName).OrderBy(Function(n) n).ToArray())
                    Using s As Stream = zip.GetEntry("Akte 001.tif").Open(), ms As New MemoryStream()
                        s.CopyTo(ms)
                        ' The zipped page is byte for byte the file on disk.
                        Assert.Equal(page1, ms.ToArray())
                    End Using
                End Using
                ' After the "Yes" answer, the thumbnails and the page files are all removed.
                Velri.WaitFor(Function() v.Thumbs().Length = 0)
                Assert.Empty(Velri.Pages())
            Finally
                Environment.SetEnvironmentVariable("MAPI_OUTBOX", Nothing)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub EMail_OnlyTheSelectedPagesAreSent_AndAllAreKeptWhenTheUserSaysNo()
        Using v As New Velri(bStart:=False)
            Velri.AddPage("Akte 001.tif")
            Velri.AddPage("Akte 002.tif")
            Dim strOutbox As String = v.NewFolder("outbox")
            Environment.SetEnvironmentVariable("MAPI_OUTBOX", strOutbox)
            Try
                v.Start()
                SelectPages(v, "Akte 002.tif")
                ' Only "Akte 002.tif" is selected, and "No" to deleting keeps every page.
                Velri.Answer("Delete pages", Sub(f) Velri.Press(f, "No"))
                v.Element(Of RadButtonElement)("RButton_Email").PerformClick()

                Using zip As ZipArchive = MailedZip(strOutbox, Nothing)
                    Assert.Equal({"Akte 002.tif"}, zip.Entries.Select(Function(e) e.FullName).ToArray())
                End Using
                Assert.Equal({"Akte 001.tif", "Akte 002.tif"}, Velri.Pages())   ' and no zip left behind
            Finally
                Environment.SetEnvironmentVariable("MAPI_OUTBOX", Nothing)
            End Try
        End Using
    End Sub

End Class

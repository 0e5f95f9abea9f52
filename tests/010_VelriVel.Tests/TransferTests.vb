Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports Telerik.WinControls.UI

''' <summary>The transfer of the pages to a target (Transfer, Ctrl+T), the multi-page assistant with its auto-export,
''' and the hand-over to the TWAIN source (/TRANSFER).</summary>
Public Class TransferTests

    ''' <summary>
    ''' The key for the TWAIN hand-over, read by Twain and reset by Velri.
    ''' </summary>
    Private Const TwainKey As String = "Software\Telratro\sceye5\Twain\AutoFeed"

    ''' <summary>
    ''' Returns Nothing when the key or the value is missing, so asserts can test for absence.
    ''' </summary>
    Private Shared Function Twain(ByVal strName As String) As String
        Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(TwainKey)
            Return If(k Is Nothing, Nothing, CStr(k.GetValue(strName, Nothing)))
        End Using
    End Function

    ''' <summary>
    ''' Sorted, so asserts by position do not depend on the file system's listing order.
    ''' </summary>
    Private Shared Function Names(ByVal strFolder As String) As String()
        Return Directory.GetFiles(strFolder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
    End Function

    ''' <summary>
    ''' Code page 28591 maps each byte to one character, so binary streams read as text without
    ''' loss. \b keeps "/Type /Pages" (the page tree) from counting, leaving one match per page.
    ''' </summary>
    Private Shared Function PdfPages(ByVal strFile As String) As Integer
        Return Regex.Matches(File.ReadAllText(strFile, Text.Encoding.GetEncoding(28591)), "/Type\s*/Page\b").Count
    End Function

    <Fact>
    Public Sub Transfer_ToATargetAddedAndRenamedInTheDialog_AsPdf_TheProgressWindowCountsPagesAndDocuments()
        Using v As New Velri(bStart:=False)
            Velri.AddPage("Akte 001.tif", 2)
            Velri.AddPage("Akte 002.tif")
            Dim strTarget As String = v.NewFolder("inbox")
            v.Start()

            ' Pressing "New target" opens the folder browser and then the format dialog, both
            ' modal. Their handlers are registered just before, and the press returns after both
            ' are answered.
            Velri.Answer("Transfer pages", Sub(dlg)
                                               Velri.Answer("Browse For Folder", Sub(f) Velri.ChooseFolder(f, strTarget))
                                               Velri.Answer("File format", Sub(f)
                                                                               ' RadioButton2 picks PDF.
                                                                               CType(f.Controls.Find("RadioButton2", True)(0), RadioButton).Checked = True   ' PDF
                                                                               Velri.Press(f, "OK")
                                                                           End Sub)
                                               Velri.Press(dlg, "New target")
                                               ' This handler answers the name prompt that the
                                               ' context menu click below opens, so it is
                                               ' registered before that click.
                                               Velri.Answer("New target", Sub(f)
                                                                              ' The prompt's only text box takes the name.
                                                                              f.Controls.OfType(Of TextBox)().Single().Text = "Post"
                                                                              Velri.Press(f, "OK")
                                                                          End Sub)
                                               ' Item 0 of the list's context menu renames the
                                               ' target that was just added.
                                               CType(dlg.Controls.Find("ListView1", True)(0), ListView).ContextMenuStrip.Items(0).PerformClick()   ' change name
                                               Velri.Press(dlg, "Transfer")
                                           End Sub)
            ' The click blocks while the transfer dialog is open, so the files exist once it
            ' returns.
            v.Element(Of RadButtonElement)("RButton_MoveFiles").PerformClick()

            Assert.Equal({"Akte 001.pdf", "Akte 002.pdf"}, Names(strTarget))
            ' The two-page TIFF became a two-page PDF.
            Assert.Equal(2, PdfPages(Path.Combine(strTarget, "Akte 001.pdf")))
            Assert.Empty(Velri.Pages())
            Velri.WaitFor(Function() v.Thumbs().Length = 0)
            Using k As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Telratro\sceye5\velrivel\Speicherziele")
                ' The new target is stored at index 0 with the name from the rename, its format
                ' and its folder.
                Assert.Equal("Post>PDF>" & strTarget, k.GetValue("0"))
            End Using

            ' m_DataColl keeps one row per page: three pages give three rows, two of them for the
            ' two-page document.
            Dim rows As List(Of DalriDex.ProgressBarList.RowData) = v.Member(Of List(Of DalriDex.ProgressBarList.RowData))("m_DataColl")
            Assert.Equal(3, rows.Count)
            Assert.All(rows, Sub(r) Assert.Equal(100, r.value))
            Assert.Equal(2, rows.Where(Function(r) r.DocID = "Akte 001.tif").Count())
            ' Lets the status label catch up with the finished rows.
            Velri.Pump(300)
            Assert.Equal("3/3 pages, 2/2 documents", v.Member(Of ToolStripStatusLabel)("ToolStripStatusLabel3").Text)
            Dim list As Form = v.Member(Of Form)("m_frmExportProgressbarList")
            Assert.False(list.Visible)                                  ' done: the window goes, the status stays
            ' Clicking the status label brings the progress window back.
            v.Member(Of ToolStripStatusLabel)("ToolStripStatusLabel3").PerformClick()
            Velri.WaitFor(Function() list.Visible)                      ' and shows it again
            Assert.True(v.Form.Enabled)                                 ' the window takes input again after the dialog
        End Using
    End Sub

    <Fact>
    Public Sub Transfer_AsTiff_AnExistingTargetFileIsReported_NothingIsOverwritten_ThenThePagesMove()
        Using v As New Velri(bStart:=False)
            Velri.AddPage("Akte 001.tif")
            Velri.AddPage("Akte 002.tif", 3)
            Dim strTarget As String = v.NewFolder("box")
            ' A file of the same name with the text "older"; it must come through untouched.
            File.WriteAllText(Path.Combine(strTarget, "Akte 002.tif"), "older")
            Velri.SetTargets("Box>TIFF>" & strTarget)
            v.Start()

            Dim bReported As Boolean = False
            ' Handlers are registered again before the second Ctrl+T below.
            Velri.Answer("Transfer pages", Sub(f) Velri.Press(f, "Transfer"))
            Velri.Answer("File exists", Sub(f)
                                            bReported = True
                                            Velri.Press(f)
                                        End Sub)
            ' Form1 acts on KeyUp, which Key calls with Control held.
            v.Key(Keys.T Or Keys.Control)
            Assert.True(bReported)
            Assert.Equal("older", File.ReadAllText(Path.Combine(strTarget, "Akte 002.tif")))
            ' After the report no page moves, not even Akte 001 whose name was free.
            Assert.Equal({"Akte 001.tif", "Akte 002.tif"}, Velri.Pages())

            ' With the clash removed, the same transfer runs through.
            File.Delete(Path.Combine(strTarget, "Akte 002.tif"))
            Velri.Answer("Transfer pages", Sub(f) Velri.Press(f, "Transfer"))
            v.Key(Keys.T Or Keys.Control)
            Assert.Equal({"Akte 001.tif", "Akte 002.tif"}, Names(strTarget))
            ' The three-page document keeps all its pages.
            Assert.Equal(3, Velri.PageCount(Path.Combine(strTarget, "Akte 002.tif")))
            Assert.Empty(Velri.Pages())
            Assert.Equal(strTarget, Velri.Setting("LastTargetFolder"))
        End Using
    End Sub

    <Fact>
    Public Sub Transfer_WithoutLicence_APdfPlusTargetGetsAPlainPdf_NothingIsQueuedForOcr_AndTheTargetKeepsItsFormat()
        Using v As New Velri(bStart:=False)
            Velri.AddPage("Akte 001.tif")
            Dim strTarget As String = v.NewFolder("archive")
            ' A PDFPLUS target while no licence is stored.
            Velri.SetTargets("Archive>PDFPLUS>" & strTarget)
            v.Start()

            Dim strShown As String = Nothing
            Velri.Answer("Transfer pages", Sub(f)
                                               ' Sub-item 3 is the format column the dialog shows.
                                               strShown = CType(f.Controls.Find("ListView1", True)(0), ListView).Items(0).SubItems(3).Text
                                               Velri.Press(f, "Transfer")
                                           End Sub)
            v.Key(Keys.T Or Keys.Control)
            Assert.Equal("PDF", strShown)
            Assert.Equal({"Akte 001.pdf"}, Names(strTarget))
            ' No OCR job: the queue folder in the temp folder holds nothing.
            Assert.Empty(Directory.GetFileSystemEntries(Path.Combine(Path.GetTempPath(), "sceye-OCR")))
            Using k As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Telratro\sceye5\velrivel\Speicherziele")
                ' The stored entry keeps PDFPLUS, so the format returns once a licence exists.
                Assert.Equal("Archive>PDFPLUS>" & strTarget, k.GetValue("0"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub MultiPageAssistant_MergesTheBufferIntoOneDocument_OnCloseBufferAndAfterTheTimeOut_AndExportsItToTheProfile()
        ' PageTimeoutCount 6 makes the time-out short enough that the buffer closes by itself
        ' within the 20000 ms wait below.
        Using v As New Velri({"PageTimeoutCount=6"}, bStart:=False)
            Dim strTarget As String = v.NewFolder("box")
            Velri.SetTargets("Box>TIFF>" & strTarget)
            v.Start()
            ' Autocapture, the multi-page assistant and auto-export are turned on in this order.
            For Each strToggle As String In {"RTButton_Autocapture", "RTButton_MultiPageAssistent", "RTButton_AutoExport"}
                v.Element(Of RadToggleButtonElement)(strToggle).PerformClick()
            Next
            Dim combo As RadComboBoxElement = v.Element(Of RadComboBoxElement)("RCombo_AutoExportProfile")
            ' The profile combo lists the stored targets, then an entry for adding one.
            Assert.Equal({"Box", "add profile ..."}, combo.Items.Cast(Of Telerik.WinControls.RadItem)().Select(Function(i) i.Text).ToArray())
            ' Picking "add profile ..." opens the transfer dialog, and pressing Transfer takes the
            ' stored target, so the combo ends back on index 0, the Box profile.
            Velri.Answer("Transfer pages", Sub(f) Velri.Press(f, "Transfer"))   ' "Add profile ...": the target picked
            combo.SelectedIndex = 1
            Assert.Equal(0, combo.SelectedIndex)

            Dim buffer As Atalasoft.Imaging.WinControls.ThumbnailView = v.Member(Of Atalasoft.Imaging.WinControls.ThumbnailView)("PageBufferThumb")
            ' A new picture under the camera, which autocapture takes as the next page of the
            ' buffer.
            v.NewDocument("page 1")
            Velri.WaitFor(Function() buffer.Items.Count = 1)
            v.NewDocument("page 2")
            Velri.WaitFor(Function() buffer.Items.Count = 2)
            ' Closing the buffer merges its two pages into one document and exports it to the
            ' profile's folder.
            v.Member(Of ToolStripMenuItem)("CtxMenu_CloseBuffer").PerformClick()
            Velri.WaitFor(Function() Names(strTarget).Length = 1)
            ' The pattern expects "Name_" plus digits, dashes and underscores, then " [2 pages]"
            ' for a document of several pages.
            Assert.Matches("^Name_[-_0-9]+ \[2 pages\]\.tif$", Names(strTarget)(0))
            Assert.Equal(2, Velri.PageCount(Path.Combine(strTarget, Names(strTarget)(0))))

            v.NewDocument("page 3")                                     ' then no further page: the time-out closes the buffer
            Velri.WaitFor(Function() Names(strTarget).Length = 2, 20000)
            ' A single-page document's name carries no "[n pages]" part.
            Dim strSingle As String = Names(strTarget).Single(Function(n) Not n.Contains("["))
            Assert.Equal(1, Velri.PageCount(Path.Combine(strTarget, strSingle)))
            Velri.WaitFor(Function() buffer.Items.Count = 0)
            Assert.Empty(Velri.Pages())
        End Using
    End Sub

    <Fact>
    Public Sub TwainTransfer_ThePagesGoToTheTransferFolderWithSeparatorPages_TransferReadyCountsThem_AndTheProgramEnds()
        Using v As New Velri(bStart:=False)
            ' The first document has two pages, the second one.
            Velri.AddPage("Twain 000.tif", 2)
            Velri.AddPage("Twain 001.tif")
            Dim strFolder As String = Path.Combine(v.NewFolder("twain"), "transfer")
            Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(TwainKey)
                k.SetValue("TransferFolder", strFolder)
            End Using
            ' /TRANSFER selects the hand-over to the TWAIN source; with /200DPI an A4 separator is
            ' 8.27 in × 200 ≈ 1654 pixels wide, as asserted below.
            v.Start("/TRANSFER", "/200DPI")
            ' Turns separator pages on for the hand-over.
            v.Element(Of RadToggleButtonElement)("RTButton_InsertBarcodeSeparatorPage").PerformClick()
            v.Element(Of RadButtonElement)("RButton_Twain").PerformClick()

            ' In this mode the program closes itself once the pages are handed over.
            Velri.WaitFor(Function() v.Form.IsDisposed)
            Dim files As String() = Names(strFolder)
            ' Three pages plus one separator after each of the two documents makes five files.
            Assert.Equal(5, files.Length)                               ' 3 pages, a separator after each document
            Assert.Equal("5", Twain("TransferReady"))
            ' The files are numbered page0000 to page0004 in the order they are handed over.
            Assert.Equal(Enumerable.Range(0, 5).Select(Function(i) String.Format("page{0:0000}", i)).ToArray(), files.Select(Function(f) Path.GetFileNameWithoutExtension(f)).ToArray())
            ' Only the three captured pages are JPEG; the two separators are TIFF.
            Assert.Equal(3, files.Count(Function(f) f.EndsWith(".jpg")))  ' the colour pages as JPEG
            For Each strSeparator As String In files.Where(Function(f) f.EndsWith(".tif"))
                Using img As New Atalasoft.Imaging.AtalaImage(Path.Combine(strFolder, strSeparator))
                    ' The separator is a 1-bit image.
                    Assert.Equal(1, img.ColorDepth)
                    Assert.Equal(1654, img.Width)                       ' A4 at 200 dpi
                End Using
            Next
            ' The last file is the separator after the last document.
            Assert.EndsWith(".tif", files(4))
            Assert.Empty(Velri.Pages())
        End Using
    End Sub

    <Fact>
    Public Sub TwainMode_KeepsAKeepAliveTokenWritten_AndAbortGuiEndsTheProgram()
        Using v As New Velri(bStart:=False)
            v.Start("/TRANSFER")
            ' Seconds since the Unix epoch in UTC, the unit KeepAlive is compared in.
            Dim lNow As Long = CLng((DateTime.UtcNow - New DateTime(1970, 1, 1)).TotalSeconds)
            ' The window from 5 s before to 1 s after now allows for the write interval and
            ' rounding.
            Assert.InRange(CLng(Twain("KeepAlive")), lNow - 5, lNow + 1)

            Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(TwainKey)
                ' Setting AbortGUI to "1" in the shared key asks the program to end.
                k.SetValue("AbortGUI", "1")
            End Using
            Velri.WaitFor(Function() v.Form.IsDisposed)
            ' The flag is removed once acted on, and the program records UserAbort as "1" in its
            ' own key.
            Assert.Null(Twain("AbortGUI"))
            Assert.Equal("1", Velri.Setting("UserAbort"))
        End Using
    End Sub

End Class

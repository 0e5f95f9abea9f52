Imports System.IO
Imports System.Reflection
Imports System.Runtime.Serialization
Imports Microsoft.Win32
Imports Telerik.WinControls.UI
Imports VelriVel.Telratro

''' <summary>The rules the capture jobs rest on: file names and their counter, the texts of the language files, the
''' licence check.</summary>
Public Class RuleTests

    ''' <summary>
    ''' Each row gives a name, the counter GetDateiNameIndex should read from it, and the name
    ''' IncrementDateiName should make next; -1 and "" mark names with no usable counter. For
    ''' example, "Akte #0042#" reads 42, and 43 is written back padded to the old four digits as
    ''' "0043". "Box #99#" reads 99, and 100 needs a third digit, so the counter widens. "#x#" has
    ''' no digits and "#7" has no closing hash, so neither counts.
    ''' </summary>
    <Theory>
    <InlineData("Akte #0042#", 42, "Akte #0043#")>   ' the counter keeps its width
    <InlineData("Box #99#", 99, "Box #100#")>        ' and grows when it must
    <InlineData("Scan", -1, "")>                     ' no counter: a time stamp names the page
    <InlineData("Page #x#", -1, "")>
    <InlineData("Page #7", -1, "")>
    Public Sub TheFileNameCounter_IsTheNumberBetweenTheHashes(ByVal strName As String, ByVal iIndex As Integer, ByVal strNext As String)
        ' Form1 is made without running its constructor, so no window, camera or registry read is
        ' involved; the two private methods only need an instance to be called on.
        Dim form As Object = FormatterServices.GetUninitializedObject(GetType(VelriVel.Form1))
        ' Since no constructor ran, the garbage collector is kept from running the finalizer on an
        ' object whose fields were never set.
        GC.SuppressFinalize(form)
        Dim t As Type = GetType(VelriVel.Form1)
        ' Invoke passes strName as the only argument and hands the result back as Object, so the
        ' comparison is between boxed values.
        Assert.Equal(iIndex, t.GetMethod("GetDateiNameIndex", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {strName}))
        Assert.Equal(strNext, t.GetMethod("IncrementDateiName", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {strName}))
    End Sub

    ''' <summary>
    ''' With MandantenName "Akte #001#", the test expects the next capture to be named "Akte
    ''' 001.tif". That file is placed before the start, so the capture finds its name taken.
    ''' </summary>
    <Fact>
    Public Sub ANameThatIsTaken_IsRefused_NothingIsOverwritten_AndTheCounterStays()
        ' Not started yet, so the files are in place before Form1 loads the working folder.
        Using v As New Velri({"MandantenName=Akte #001#"}, bStart:=False)
            ' The file goes into both the working folder and its thumbs subfolder, as a capture
            ' leaves them (AddPage does the same).
            For Each strFolder As String In {Velri.WorkFolder, Path.Combine(Velri.WorkFolder, "thumbs")}
                Using bmp As New Bitmap(40, 60)
                    bmp.Save(Path.Combine(strFolder, "Akte 001.tif"), Imaging.ImageFormat.Tiff)
                End Using
            Next
            ' The length is kept so the test can show afterwards that the capture did not rewrite
            ' the file.
            Dim iLength As Long = New FileInfo(Path.Combine(Velri.WorkFolder, "Akte 001.tif")).Length
            v.Start()
            Dim bAsked As Boolean = False
            ' Registered before the click, because the message box is modal and PerformClick only
            ' returns once it is closed; Press hits its first button.
            Velri.Answer("Datei bereits vorhanden", Sub(f)
                                                         bAsked = True
                                                         Velri.Press(f)
                                                     End Sub)
            v.Element(Of RadButtonElement)("RButton_Scan").PerformClick()
            Velri.WaitFor(Function() bAsked)
            ' Gives the program time to write anything after the box closes, so a late write would
            ' still show in the asserts below.
            Velri.Pump(1000)
            Assert.Equal({"Akte 001.tif"}, Velri.Pages())
            Assert.Equal(iLength, New FileInfo(Path.Combine(Velri.WorkFolder, "Akte 001.tif")).Length)
            ' The counter setting is unchanged: a refused name does not move it on to #002#.
            Assert.Equal("Akte #001#", Velri.Setting("MandantenName"))
        End Using
    End Sub

    <Fact>
    Public Sub ALanguageFile_GivesItsTexts_WhateverTheCaseOfItsNameAndTokens()
        ' The language files are read from the folder of VelriVel's assembly, where the program's
        ' own .lng files sit.
        Dim lang As New ClsLanguage(Path.GetDirectoryName(GetType(VelriVel.Form1).Assembly.Location))
        ' The name is given in lower case, and the current name reports it as passed.
        Assert.True(lang.LoadLanguage("english"))
        Assert.Equal("english", lang.GetCurrentLanguageName())
        ' The second argument is only a default, unused when the token exists.
        Assert.Equal("Scan", lang.GetText("SBE_Button_Scan_Text", "default"))
        ' Token lookup ignores case.
        Assert.Equal("Scan", lang.GetText("sbe_button_scan_TEXT"))
        ' Loading another language replaces the texts loaded before.
        Assert.True(lang.LoadLanguage("German"))
        Assert.Equal("Scannen", lang.GetText("SBE_Button_Scan_Text"))
    End Sub

    <Fact>
    Public Sub AMissingOrEmptyText_OrAMissingLanguage_FallsBackToTheCallersDefault()
        ' The GUID makes the folder unique to this run; Finally removes it even when an assert
        ' fails.
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "lng010_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strFolder)
        Try
            ' The lines test the file format. A line starting with ";" is a comment, and "#
            ' Hidden=no" must define no token. "Empty=" has no value, and the later "Twice" line
            ' wins. Spaces around key and value are trimmed.
            File.WriteAllLines(Path.Combine(strFolder, "Test.lng"), {"; comment", "# Hidden=no", "Empty=", "Twice=first", "Twice = second", "  Spaced =  text"})
            Dim lang As New ClsLanguage(strFolder)
            Assert.True(lang.LoadLanguage("Test"))
            Assert.Equal("default", lang.GetText("Missing", "default"))
            Assert.Equal("default", lang.GetText("Empty", "default"))
            Assert.Equal("default", lang.GetText("# Hidden", "default"))
            Assert.Equal("second", lang.GetText("Twice"))
            Assert.Equal("text", lang.GetText("Spaced"))

            ' A language without a file makes LoadLanguage return False and leaves no texts, so
            ' "Twice" falls back to the default rather than "second".
            Assert.False(lang.LoadLanguage("Klingon"))
            Assert.Equal("default", lang.GetText("Twice", "default"))
        Finally
            Directory.Delete(strFolder, True)
        End Try

        ' In the window: a token the language file lacks shows the default the program gives.
        Using v As New Velri()
            ' English.lng lacks this token, so the menu keeps the program's built-in text.
            Assert.Equal("Datei umbenennen", v.Member(Of ToolStripMenuItem)("CtxMenu_RenameFile").Text)
        End Using
    End Sub

    ''' <summary>
    ''' The columns are the stored entry, expected name, folder, format column, value written back,
    ''' and the format picked (0 TIFF, 1 PDF). A two-part "name&gt;folder" entry reads as TIFF and
    ''' is written back in three parts. PDFPLUS shows and picks as PDF without a licence but stays
    ''' stored as PDFPLUS.
    ''' </summary>
    <Theory>
    <InlineData("Old>/data/old", "Old", "/data/old", "TIFF", "Old>TIFF>/data/old", 0)>                 ' the older two-part entry
    <InlineData("Scans>PDF>/data/scans", "Scans", "/data/scans", "PDF", "Scans>PDF>/data/scans", 1)>
    <InlineData("Ocr>PDFPLUS>/data/ocr", "Ocr", "/data/ocr", "PDF", "Ocr>PDFPLUS>/data/ocr", 1)>         ' without a licence
    Public Sub TheTargetList_IsReadAsNameFormatFolder_UpToTheFirstGap_AndWrittenBackWhenOneIsPicked(ByVal strEntry As String, ByVal strName As String, ByVal strFolder As String, ByVal strFormat As String, ByVal strStored As String, ByVal iFormat As Integer)
        ' Only the registry and folder guard is needed; the dialog is used without Form1.
        Using New Velri(bStart:=False)
            Velri.SetTargets(strEntry, "Box>TIFF>/data/box")
            Using k As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Telratro\sceye5\velrivel\Speicherziele")
                ' With index 2 missing, the list stops reading before "3", so only two items are
                ' expected.
                k.SetValue("3", "Hidden>TIFF>/data/hidden")                   ' after the gap at 2
            End Using
            Using dlg As New VelriVel.frmStoreSelection(New ClsLanguage(Path.GetDirectoryName(GetType(VelriVel.Form1).Assembly.Location)))
                dlg.Show()
                dlg.InitListView()
                ' Find with True searches nested controls; the first match is used.
                Dim items As ListView.ListViewItemCollection = CType(dlg.Controls.Find("ListView1", True)(0), ListView).Items
                Assert.Equal(2, items.Count)
                ' Sub-items 1 to 3 hold name, folder and format; sub-item 0 is not checked.
                Assert.Equal({strName, strFolder, strFormat}, {1, 2, 3}.Select(Function(i) items(0).SubItems(i).Text).ToArray())

                dlg.SaveAndClose()                                          ' the first target is selected
                Assert.Equal(strFolder, dlg.m_strSelectedFolder)
                ' Each row expects exactly one of the two flags set.
                Assert.Equal({iFormat = 0, iFormat = 1}, {dlg.m_bSaveFormatTIFF, dlg.m_bSaveFormatPDF})
                Assert.False(dlg.m_bSaveFormatPDFplus)
            End Using
            Using k As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Telratro\sceye5\velrivel\Speicherziele")
                ' Sorted by value name, only "0" and "1" remain: saving rewrites the list and
                ' drops the entry beyond the gap.
                Assert.Equal({strStored, "Box>TIFF>/data/box"}, k.GetValueNames().OrderBy(Function(n) n).Select(Function(n) CStr(k.GetValue(n))).ToArray())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Export_APdfIsNamedAfterThePage_APdfPlusIsQueuedForOcrWithItsPagesAndTarget()
        Using v As New Velri(bStart:=False)
            ' Akte 001 has two pages, Akte 002 has one.
            Velri.AddPage("Akte 001.tif", 2)
            Velri.AddPage("Akte 002.tif")
            ' NewFolder lies under the test's document folder and is deleted with it on Dispose.
            Dim strTarget As String = v.NewFolder("target")
            v.Start()
            ' The last argument picks the format: 1 a plain PDF written at once, 2 a PDF queued
            ' for OCR below.
            v.Form.Export(Path.Combine(Velri.WorkFolder, "Akte 002.tif"), Path.Combine(strTarget, "Akte 002.tif"), 1)
            ' A PDF file begins with "%PDF"; the target's .tif extension becomes .pdf.
            Assert.Equal("%PDF", File.ReadAllText(Path.Combine(strTarget, "Akte 002.pdf")).Substring(0, 4))

            v.Form.Export(Path.Combine(Velri.WorkFolder, "Akte 001.tif"), Path.Combine(strTarget, "Akte 001.tif"), 2)
            ' Single demands exactly one job: a folder plus a sibling "<folder>.target" file
            ' holding the final PDF path.
            Dim strJob As String = Directory.GetFiles(Path.Combine(Path.GetTempPath(), "sceye-OCR"), "*.target").Single()
            Dim strJobFolder As String = strJob.Substring(0, strJob.Length - ".target".Length)
            Assert.Equal(Path.Combine(strTarget, "Akte 001.pdf"), File.ReadAllText(strJob))
            ' The page files are numbered from 001, one per page of the two-page document.
            Assert.Equal({"export.tif", "export_filename.txt", "export_filenameonly.txt", "page_001.tif", "page_002.tif"},
                         Directory.GetFiles(strJobFolder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
            Assert.Equal("Akte 001", File.ReadAllText(Path.Combine(strJobFolder, "export_filenameonly.txt")))
            ' Each page file holds a single page.
            Assert.Equal(1, Velri.PageCount(Path.Combine(strJobFolder, "page_002.tif")))
            Assert.Empty(Directory.GetFiles(strTarget, "*.tif"))
            Assert.Empty(Velri.Pages())                                     ' the pages left the working folder
        End Using
    End Sub

    <Fact>
    Public Sub AStoredUserLicence_DoesNotUnlockTheOcrLanguages_TheLicenceCheckStaysInForce()
        ' A value under UserLic2 is seeded before the start; it must not count as a licence.
        Using v As New Velri({"UserLic2=ULIC1234-5678"})
            Dim bLocked As Boolean = False
            Velri.Answer("Settings", Sub(f)
                                                  ' Read while the dialog is open; Cancel then closes
                                                  ' it without saving anything.
                                                  bLocked = Not f.Controls.Find("RB_OCR_Lang1", True)(0).Enabled
                                                  CType(f.Controls.Find("Button_Cancel", True)(0), System.Windows.Forms.Button).PerformClick()
                                              End Sub)
            ' The dialog is modal, so the click returns only after the handler cancelled it, and
            ' bLocked is set by then.
            v.Element(Of RadButtonElement)("RB_AdjustTimeSettings").PerformClick()
            Assert.True(bLocked)
        End Using
    End Sub

End Class

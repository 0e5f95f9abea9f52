Imports System.IO
Imports System.Text.RegularExpressions
Imports Telerik.WinControls.UI

''' <summary>
''' Each test checks what an export leaves behind, in the archive, a mail outbox or a printer
''' folder, by name pattern and page count, and that the document itself stays.
''' </summary>
Public Class ExportTests

    ''' <summary>The name the export proposes: the date and time, in the archive folder.</summary>
    Private Const DateName As String = "\d{4}-\d\d-\d\d-\d\d-\d\d-\d\d"

    <Fact>
    Public Sub PdfAndJpg_WriteTheDocumentUnderADateNameInTheArchive()
        Using h As New Host()
            Host.Scan(h, 2)
            Host.Answer(AddressOf Host.IsSaveDialog, Sub(f) Host.Click(f, "Save"))
            h.Press(Keys.Control Or Keys.D1)
            Dim pdf As String = Directory.GetFiles(h.Archive).Single()
            Assert.Matches("^" & DateName & "\.pdf$", Path.GetFileName(pdf))
            Assert.Equal(2, Host.PdfPages(pdf))

            ' JPG: a hint first (one file a page), then one file for each page
            Host.Answer(Function(f) f.GetType().Name = "FrmHinweisDialog",
                        Sub(f)
                            Host.Answer(AddressOf Host.IsSaveDialog, Sub(d) Host.Click(d, "Save"))
                            Host.Find(Of Button)(f, Function(b) b.Name = "Button1").PerformClick()
                        End Sub)
            h.Press(Keys.Control Or Keys.D2)
            ' Sorting by name puts [001] before [002], so the index of each file matches its page.
            Dim jpgs() As String = Directory.GetFiles(h.Archive, "*.jpg").Select(AddressOf Path.GetFileName).OrderBy(Function(n) n).ToArray()
            Assert.Equal(2, jpgs.Length)
            Assert.Matches("^" & DateName & " \[001\]\.jpg$", jpgs(0))
            Assert.Matches("^" & DateName & " \[002\]\.jpg$", jpgs(1))
            Assert.Equal(2, h.Viewer.PageCount)
            Assert.True(h.Form.Enabled)   ' the hint gave its result: the window takes input again
            ' A further scan shows the program still takes pages after the export.
            Host.Scan(h, 1)
        End Using
    End Sub

    <Fact>
    Public Sub PdfWithText_StaysLockedWithoutALicence()
        Using h As New Host()
            Host.Scan(h, 1)
            Dim pdfPlus As RadButtonElement = h.Part(Of RadButtonElement)("RB_PDFPlus")
            Host.Pump(1200)   ' the licence is checked every second
            Assert.False(pdfPlus.Enabled)
            ' The shortcut is pressed while the button is disabled; after a short pump the archive
            ' must still be empty.
            h.Press(Keys.Control Or Keys.D0)
            Host.Pump(500)
            Assert.Empty(Directory.GetFiles(h.Archive))
        End Using
    End Sub

    <Fact>
    Public Sub Email_HandsTheDocumentAsPdfToTheMailCompose()
        Dim outbox As String = Host.TempDir()
        ' The outbox folder is handed over through MAPI_OUTBOX, where the mail is looked for as an
        ' .eml file.
        Environment.SetEnvironmentVariable("MAPI_OUTBOX", outbox)
        Try
            Using h As New Host()
                Host.Scan(h, 2)
                h.Press(Keys.Control Or Keys.D3)
                Dim mail As String = File.ReadAllText(Directory.GetFiles(outbox, "*.eml").Single())
                Assert.Contains("Subject: Dokument", mail)
                ' The group captures the base64 body that follows the attachment header and its
                ' blank line, decoded below into a PDF whose pages are counted.
                Dim attachment As Match = Regex.Match(mail, "filename=""sceye\.pdf""\r\n\r\n([A-Za-z0-9+/=\r\n]+)")
                Assert.True(attachment.Success)
                Dim pdf As String = Path.Combine(outbox, "sceye.pdf")
                File.WriteAllBytes(pdf, Convert.FromBase64String(attachment.Groups(1).Value))
                Assert.Equal(2, Host.PdfPages(pdf))
                Assert.Equal(2, h.Viewer.PageCount)   ' the document stays
            End Using
        Finally
            ' Finally clears the variable and deletes the folder even when an assertion failed.
            Environment.SetEnvironmentVariable("MAPI_OUTBOX", Nothing)
            Directory.Delete(outbox, True)
        End Try
    End Sub

    <Fact>
    Public Sub Print_SendsTheDocumentToThePrinter()
        ' The setup script's trimmed output is used as the folder the printer writes to.
        Dim outDir As String = Tool("bash", """" & Repo("stubs/cups-pdf/setup.sh") & """").Trim()
        Using h As New Host()
            Host.Scan(h, 2)
            ' Files already there are noted so only the new print is counted.
            Dim before() As String = Directory.GetFiles(outDir)
            ' The ampersand of a mnemonic is removed before comparing, and either OK or Print is
            ' accepted.
            Host.Answer(Function(f) f.Text = "Print", Sub(f) Host.Find(Of Button)(f, Function(b) b.Text.Replace("&", "") = "OK" OrElse b.Text.Replace("&", "") = "Print").PerformClick())
            h.Press(Keys.Control Or Keys.P)
            Dim printed() As String = {}
            ' WaitFor polls up to 60000 ms, refreshing the new files each time until one two-page
            ' PDF appears.
            Host.WaitFor(Function()
                             printed = Directory.GetFiles(outDir).Except(before).ToArray()
                             Return printed.Length = 1 AndAlso Host.PdfPages(printed(0)) = 2
                         End Function, 60000)
        End Using
    End Sub

End Class

Imports System.IO

''' <summary>
''' Exports the loaded pages and inspects the output with pdfinfo and pdftotext through Tool.
''' </summary>
Public Class ExportTests
    <Fact>
    Public Sub ExportToPDF_WritesOneA4PagePerPage()
        WithViewer(Sub(v)
                       Load(v, 3)
                       Dim pdf = Path.Combine(TempDir(), "out.pdf")
                       Assert.True(v.DirectlyExportToPDF(pdf))
                       Dim info = Tool("pdfinfo", """" & pdf & """")
                       Assert.Matches("Pages:\s+3", info)
                       ' 595 x 842 points is A4, which is 210 x 297 mm at 72 points per inch.
                       Assert.Matches("Page size:\s+595 x 842 pts", info)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ExportToJPG_WritesOneNumberedFilePerPage()
        WithViewer(Sub(v)
                       Load(v, 3)
                       Dim dir = TempDir()
                       Assert.True(v.DirectlyExportToJPG(Path.Combine(dir, "scan.jpg")))
                       ' Sorting by name makes the order independent of the directory listing. The
                       ' zero-padded numbers sort in page order.
                       Dim names = Directory.GetFiles(dir).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n).ToArray()
                       Assert.Equal({"scan [001].jpg", "scan [002].jpg", "scan [003].jpg"}, names)
                       ' The widths 1100, 1200 and 1300 show that file n holds page n.
                       Assert.Equal({1100, 1200, 1300}, names.Select(Function(n) Image.FromFile(Path.Combine(dir, n)).Width))

                       ' a name without extension is numbered the same way
                       dir = TempDir()
                       Assert.True(v.DirectlyExportToJPG(Path.Combine(dir, "scan")))
                       ' The name without extension gets ".jpg" and the same numbering as the
                       ' first export.
                       Assert.Equal(names, Directory.GetFiles(dir).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n).ToArray())
                   End Sub)
    End Sub

    <Fact>
    Public Sub ExportToJPG_OfOnePage_WritesTheNamedFile()
        WithViewer(Sub(v)
                       Load(v, 1)
                       Dim dir = TempDir()
                       ' With a single page, no number is added to the name.
                       Assert.True(v.DirectlyExportToJPG(Path.Combine(dir, "scan.jpg")))
                       Assert.Equal({"scan.jpg"}, Directory.GetFiles(dir).Select(Function(f) Path.GetFileName(f)).ToArray())

                       ' exporting again to the same name replaces the file
                       Assert.True(v.DirectlyExportToJPG(Path.Combine(dir, "scan.jpg")))
                       Assert.Equal({"scan.jpg"}, Directory.GetFiles(dir).Select(Function(f) Path.GetFileName(f)).ToArray())
                   End Sub)
    End Sub

    <Fact>
    Public Sub ExportToPDFPlus_WritesAPdfWithTheRecognisedText()
        WithViewer(Sub(v)
                       ' The test expects the recognised text to include both the given text and
                       ' "PAGE 2", so the language is set before the export.
                       Load(v, 2, "HELLO WORLD")
                       v.SetOCRLanguage("EN")
                       Dim pdf = Path.Combine(TempDir(), "ocr.pdf")
                       Assert.True(v.DirectlyExportToPDFPlus(pdf))
                       Assert.Matches("Pages:\s+2", Tool("pdfinfo", """" & pdf & """"))
                       ' The "-" argument makes pdftotext write to standard output, which Tool
                       ' returns.
                       Dim text = Tool("pdftotext", """" & pdf & """ -")
                       Assert.Contains("HELLO WORLD", text)
                       Assert.Contains("PAGE 2", text)
                   End Sub)
    End Sub
End Class

Imports System.IO

Public Class PrintTests
    <Fact>
    Public Sub Print_SendsEveryPageToThePrinter()
        ' The stub setup script prints the folder where printed jobs land as PDF files. Its
        ' trimmed output is taken as that folder.
        Dim outDir = Tool("bash", """" & Repo("stubs/cups-pdf/setup.sh") & """").Trim()
        WithViewer(Sub(v)
                       Load(v, 3)
                       ' Snapshot of the files already in the folder, so that only the file this
                       ' print creates is examined below.
                       Dim before = Directory.GetFiles(outDir)
                       Dim dialog As String = ""
                       Answer("Print", Sub(f)
                                           dialog = String.Join("|", f.Controls.Cast(Of Control).Select(Function(c) c.Text))
                                           ' Button captions may carry an "&" access-key marker,
                                           ' so it is removed before comparing. The joined control
                                           ' texts become the assertion message if Print returns
                                           ' False.
                                           Find(Of Button)(f, Function(b) b.Text.Replace("&", "") = "OK" OrElse b.Text.Replace("&", "") = "Print").PerformClick()
                                       End Sub)
                       Assert.True(v.Print(), dialog)
                       Dim info = ""
                       ' Polls for up to 60000 ms until exactly one new file has appeared and
                       ' pdfinfo's output for it contains a page count.
                       Assert.True(WaitFor(Function()
                                               Dim made = Directory.GetFiles(outDir).Except(before).ToArray()
                                               info = If(made.Length = 1, Tool("pdfinfo", """" & made(0) & """"), "")
                                               Return info.Contains("Pages:")
                                           End Function, 60000))
                       ' The \b keeps a count such as 30 from passing as 3.
                       Assert.Matches("Pages:\s+3\b", info)
                   End Sub)
    End Sub
End Class

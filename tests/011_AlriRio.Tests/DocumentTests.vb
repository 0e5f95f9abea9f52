Imports System.IO
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.UI

''' <summary>
''' Each test builds its own Host in a Using block, so every test starts from a fresh window and an
''' empty archive folder; Host.Scan(h, n) gives the viewer n pages before the steps that need a
''' document.
''' </summary>
Public Class DocumentTests

    <Fact>
    Public Sub AutoCropCompactModeAndKeys_ReachTheCamera()
        Using h As New Host()
            Dim autoCrop As RadToggleButtonElement = h.Part(Of RadToggleButtonElement)("RTB_Autocrop")
            autoCrop.ToggleState = ToggleState.On
            ' Index 3 of the first camera state follows the auto-crop toggle, 1 on and 0 off;
            ' WaitFor polls because the camera does not show the change at once.
            Host.WaitFor(Function() h.CameraState(0)(3) = 1)
            autoCrop.ToggleState = ToggleState.Off
            Host.WaitFor(Function() h.CameraState(0)(3) = 0)

            h.Part(Of RadToggleButtonElement)("RTB_Kompaktmodus").ToggleState = ToggleState.On
            ' Compact mode is checked through the ribbon, which must then be collapsed.
            Assert.False(h.Part(Of RadRibbonBar)("RibbonBar").Expanded)

            ' brightness: automatic at the start, +/- steps from there, * back to automatic
            Dim auto As Integer = h.CameraState(0)(4)
            h.Press(Keys.Add)
            h.Press(Keys.Add)
            Host.WaitFor(Function() h.CameraState(0)(4) = auto + 2)
            h.Press(Keys.Subtract)
            Host.WaitFor(Function() h.CameraState(0)(4) = auto + 1)
            h.Press(Keys.Multiply)
            Host.WaitFor(Function() h.CameraState(0)(4) = auto)

            ' colour mode: colour, greyscale, black and white, colour
            For Each mode As Integer In {2, 3, 1}
                h.Press(Keys.Divide)
                Host.WaitFor(Function() h.CameraState(0)(0) = mode)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SaveAndAutosave_WriteTheDocumentAsMultiPageTiffInTheArchive()
        Using h As New Host()
            Host.Scan(h, 2)
            ' a new document: the save dialog proposes a date name in the archive folder
            Host.Answer(AddressOf Host.IsSaveDialog, Sub(f) Host.Click(f, "Save"))
            h.Press(Keys.Control Or Keys.S)
            ' Single also proves that exactly one file was written.
            Dim saved As String = Directory.GetFiles(h.Archive).Single()
            Assert.Equal(2, Host.TiffPages(saved))
            Assert.False(h.Viewer.IsDocumentDirty)

            ' the next save writes the same file without asking
            Host.Scan(h, 1)
            h.Press(Keys.Control Or Keys.S)
            ' Single again shows the second save wrote over the same file rather than adding one:
            ' 2 pages plus 1 gives 3.
            Assert.Equal(3, Host.TiffPages(Directory.GetFiles(h.Archive).Single()))

            ' autosave: a new file named by date and time
            Host.Pump(1100)
            h.Press(Keys.Control Or Keys.D)
            ' Except drops the first file, so Single proves the autosave added exactly one new
            ' file.
            Dim autosaved As String = Directory.GetFiles(h.Archive).Except({saved}).Single()
            Assert.Matches("^\d{4}-\d\d-\d\d-\d\d-\d\d-\d\d\.tiff$", Path.GetFileName(autosaved))
            Assert.Equal(3, Host.TiffPages(autosaved))
        End Using
    End Sub

    <Fact>
    Public Sub CutCopyAndSaveAs_WorkOnTheSelectionAndWriteANewFile()
        Using h As New Host()
            Host.Scan(h, 1)
            Dim page As New Rectangle(Point.Empty, PageSize(h))
            ' Integer division takes the top third, e.g. a height of 3000 gives 1000 rows.
            Dim top As New Rectangle(0, 0, page.Width, page.Height \ 3)   ' holds the document's black bar
            ' A dark pixel here first proves the bar is present, so the later value above 200
            ' shows the cut removed it.
            Assert.True(Darkest(h, top) < 100)

            ' cut: the selection goes to the clipboard and is taken out of the page (left white)
            h.Viewer.SendKeyCommand(VelmeVia.VelmeVia.KeyCommand.key_ViewerZoomIn)
            Dim workspace As Atalasoft.Imaging.WinControls.WorkspaceViewer = Host.Find(Of Atalasoft.Imaging.WinControls.WorkspaceViewer)(h.Viewer, Function(w) True)
            Host.WaitFor(Function() workspace.Visible AndAlso workspace.Image IsNot Nothing)
            workspace.Selection.Bounds = top
            ' The clipboard is cleared so ContainsImage can only pass if the button put the image
            ' there.
            Clipboard.Clear()
            h.Part(Of RadButtonElement)("RB_Cut").PerformClick()
            Assert.True(Clipboard.ContainsImage())
            Assert.True(Darkest(h, top) > 200)
            ' An unchanged size shows the cut blanks the area instead of cropping the page.
            Assert.Equal(page.Size, PageSize(h))

            ' copy: the page goes to the clipboard
            Clipboard.Clear()
            h.Part(Of RadButtonElement)("RB_Copy").PerformClick()
            Assert.True(Clipboard.ContainsImage())

            ' save as: a new file in the archive folder, with the cut page
            Host.Answer(AddressOf Host.IsSaveDialog, Sub(f) Host.Click(f, "Save"))
            h.Part(Of RadButtonElement)("RB_Saveas").PerformClick()
            Dim saved As String = Directory.GetFiles(h.Archive).Single()
            Assert.Equal(1, Host.TiffPages(saved))
            Assert.False(h.Viewer.IsDocumentDirty)
        End Using
    End Sub

    <Fact>
    Public Sub CloseProgram_CancelledAtTheSavePromptKeepsItWorking()
        Using h As New Host()
            Host.Scan(h, 1)
            Host.Answer(AddressOf Host.IsMessageBox, Sub(f) Host.Click(f, "Cancel"))
            h.Form.Close()
            Assert.True(h.Form.Visible)
            ' Yes, then the save dialog cancelled: the program stays open with the page
            Host.Answer(AddressOf Host.IsMessageBox, Sub(f)
                                                         Host.Answer(AddressOf Host.IsSaveDialog, Sub(d) Host.Click(d, "Cancel"))
                                                         Host.Click(f, "Yes")
                                                     End Sub)
            h.Form.Close()
            Assert.True(h.Form.Visible)
            ' After the aborted close the form's timer must still be running.
            Assert.True(h.Part(Of Timer)("Timer_SetFormMaxSize").Enabled)
            Host.Scan(h, 1)   ' the snapshot tasks run again
            ' One page from before plus one new scan gives 2.
            Assert.Equal(2, h.Viewer.PageCount)
        End Using
    End Sub

    <Fact>
    Public Sub PageConversion_WorksAgainAfterAFileItCouldNotRead()
        Using h As New Host()
            Dim strPage As String = Path.Combine(h.Archive, "page.tif")
            Assert.ThrowsAny(Of Exception)(Sub() h.Call("SaveJPGtoTIF_Atalasoft", Path.Combine(h.Archive, "missing.jpg"), strPage, False, Nothing))
            ' The second call runs on a task with a 10 second limit, so a conversion left stuck by
            ' the failed one shows as a failed Wait instead of a hung test.
            Assert.True(Task.Run(Sub() h.Call("SaveJPGtoTIF_Atalasoft", h.Document, strPage, False, Nothing)).Wait(10000))
            Assert.Equal(1, Host.TiffPages(strPage))
        End Using
    End Sub

    Private Shared Function PageSize(ByVal h As Host) As Size
        Using img As New Atalasoft.Imaging.AtalaImage(PageFile(h))
            Return img.Size
        End Using
    End Function

    ''' <summary>The darkest grey value inside the rectangle of the first page.</summary>
    Private Shared Function Darkest(ByVal h As Host, ByVal r As Rectangle) As Integer
        ' Every third pixel in both directions is sampled to keep GetPixel calls few;
        ' GetBrightness (0 to 1) is scaled to 0 to 255 to compare with the thresholds 100 and 200,
        ' and an empty rectangle returns 255.
        Using img As New Atalasoft.Imaging.AtalaImage(PageFile(h)), bmp As Bitmap = img.ToBitmap()
            Dim least As Integer = 255
            For y As Integer = r.Top To r.Bottom - 1 Step 3
                For x As Integer = r.Left To r.Right - 1 Step 3
                    least = Math.Min(least, CInt(bmp.GetPixel(x, y).GetBrightness() * 255))
                Next
            Next
            Return least
        End Using
    End Function

    Private Shared Function PageFile(ByVal h As Host) As String
        ' The page file comes from the first child control of the viewer, read for page 0.
        Return DirectCast(h.Viewer.Controls(0), VelmeVia.Multipage_Viewer).DC_GetPageFilename(0)
    End Function

    <Fact>
    Public Sub CloseDocument_AsksFirstWhenTheDocumentChanged()
        Using h As New Host()
            Host.Scan(h, 1)
            Dim language As Object = h.Part(Of Object)("gLanguage")
            ' The prompt title is looked up through the language object, so the test matches
            ' whatever language is loaded.
            Dim title As String = CStr(language.GetType().GetMethod("GetText").Invoke(language, {"NewFile_AktuellesDokumentSpeichern_Hinweis_Text", ""}))
            Dim closeDoc As RadButtonElement = h.Part(Of RadButtonElement)("RB_CloseDoc")

            ' The counter proves each click on close raises the prompt exactly once.
            Dim asked As Integer = 0
            Host.Answer(title, Sub(f)
                                   asked += 1
                                   Host.Click(f, "Cancel")
                               End Sub)
            closeDoc.PerformClick()
            Assert.Equal(1, asked)
            Assert.Equal(1, h.Viewer.PageCount)

            ' Yes, then the save dialog cancelled: the unsaved page stays
            Host.Answer(title, Sub(f)
                                   asked += 1
                                   Host.Answer(AddressOf Host.IsSaveDialog, Sub(d) Host.Click(d, "Cancel"))
                                   Host.Click(f, "Yes")
                               End Sub)
            closeDoc.PerformClick()
            Assert.Equal(2, asked)
            Assert.Equal(1, h.Viewer.PageCount)

            Host.Answer(title, Sub(f)
                                   asked += 1
                                   Host.Click(f, "No")
                               End Sub)
            closeDoc.PerformClick()
            Assert.Equal(3, asked)
            ' No discards the page without saving, so the viewer is empty and nothing reached the
            ' archive.
            Assert.Equal(0, h.Viewer.PageCount)
            Assert.Empty(Directory.GetFiles(h.Archive))
        End Using
    End Sub

End Class

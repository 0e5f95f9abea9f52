Imports System.IO
Imports VK = VelmeVia.VelmeVia.KeyCommand

''' <summary>
''' Edits pages in the viewer and checks the result through page sizes. The expectations show that
''' Load gives page i a width of 1100 + 100·i at a height of 1400.
''' </summary>
Public Class EditTests
    <Fact>
    Public Sub AddPage_AppendsThePageOfAFile()
        WithViewer(Sub(v)
                       Load(v, 2)
                       Dim onePage = MakeTiff(Path.Combine(TempDir(), "one.tif"), 1)
                       ' The single page of the new file is appended as index 2. It has the 1100 x
                       ' 1400 size of a first page.
                       Assert.True(v.AddPage(onePage))
                       Assert.Equal(3, v.PageCount)
                       Assert.Equal(New Size(1100, 1400), PageSize(v, 2))
                       Assert.True(v.IsDocumentDirty)
                       ' a page that can't be decoded leaves the pages there
                       v.AddPage(MakeDamagedTiff(Path.Combine(TempDir(), "damaged.tif")))
                       Assert.Equal(3, v.PageCount)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AddPreview_AppendsTheImageAsAPageOf460Pixels()
        WithViewer(Sub(v)
                       Load(v, 1)
                       Dim jpg = Path.Combine(TempDir(), "snap.jpg")
                       ' The JPEG comes back as a new page file whose path AddPreview returns,
                       ' scaled to a height of 460.
                       PageBitmap(4).Save(jpg, Imaging.ImageFormat.Jpeg)
                       Dim page = v.AddPreview(jpg)
                       Assert.True(File.Exists(page))
                       Assert.Equal(2, v.PageCount)
                       Assert.Equal(460, PageSize(v, 1).Height)
                       Assert.True(v.IsDocumentDirty)
                   End Sub)
    End Sub

    <Fact>
    Public Sub DeleteCurrentPage_RemovesIt()
        WithViewer(Sub(v)
                       Load(v, 3)
                       ' Moves the current page from index 0 to index 1, the 1200-wide page.
                       ' Deleting it leaves the pages 1100 and 1300 wide.
                       v.SendKeyCommand(VK.key_CarouselNext)
                       v.DeleteCurrentPage()
                       Assert.Equal(2, v.PageCount)
                       Assert.Equal(New Size(1100, 1400), PageSize(v, 0))
                       Assert.Equal(New Size(1300, 1400), PageSize(v, 1))
                       Assert.True(v.IsDocumentDirty)
                   End Sub)
    End Sub

    <Fact>
    Public Sub MovePage_PutsTheCurrentPageAtTheAskedPosition()
        WithViewer(Sub(v)
                       Load(v, 3)
                       ' The answer is set up before the menu click that opens the dialog.
                       ' Entering 3 puts the current first page last: widths 1100, 1200, 1300
                       ' become 1200, 1300, 1100, so positions count from 1.
                       Answer("Move page", Sub(f)
                                               Find(Of TextBox)(f, Function(t) True).Text = "3"
                                               Find(Of Button)(f, Function(b) b.Text = "OK").PerformClick()
                                           End Sub)
                       Part(Of Telerik.WinControls.UI.RadMenuItem)(v, "RMI_MovePage").PerformClick()
                       Assert.Equal({1200, 1300, 1100}, Enumerable.Range(0, 3).Select(Function(i) PageSize(v, i).Width))
                       Assert.True(v.IsDocumentDirty)
                   End Sub)
    End Sub

    <Fact>
    Public Sub RotateBy90_TurnsThePage()
        WithViewer(Sub(v)
                       Load(v, 2)
                       ' A right turn swaps the sides: 1100 x 1400 becomes 1400 x 1100. The page
                       ' count stays the same.
                       v.SendKeyCommand(VK.key_ViewerRotateRight)
                       Assert.Equal(New Size(1400, 1100), PageSize(v, 0))
                       Assert.Equal(2, v.PageCount)
                       Assert.True(v.IsDocumentDirty)
                   End Sub)
    End Sub

    <Fact>
    Public Sub RotateByAnyAngle_TurnsThePageByTheAngleEntered()
        WithViewer(Sub(v)
                       Load(v, 1)
                       Answer("Rotate image", Sub(f)
                                                  Find(Of TextBox)(f, Function(t) True).Text = "30"
                                                  Find(Of Button)(f, Function(b) b.Text = "OK").PerformClick()
                                              End Sub)
                       ' Opens the rotate dialog, which is answered above with 30 degrees.
                       v.ShowRotateDialog()
                       ' the bounding box of 1100 x 1400 turned by 30 degrees
                       Assert.Equal(1653, PageSize(v, 0).Width, 2)
                       Assert.True(v.IsDocumentDirty)
                   End Sub)
    End Sub

    <Fact>
    Public Sub SaveFile_WritesThePagesInTheirOrderAsOneTiff()
        WithViewer(Sub(v)
                       Load(v, 3)
                       v.FileSaveCompression = VelmeVia.VelmeVia.SaveCompression.quality_50
                       ' Selects the last page, 1300 x 1400. The left turn makes it 1400 x 1300,
                       ' which gives the saved widths 1100 1200 1400.
                       v.SendKeyCommand(VK.key_CarouselEnd)
                       v.SendKeyCommand(VK.key_ViewerRotateLeft)
                       Dim target = Path.Combine(TempDir(), "saved.tif")
                       Assert.True(v.SaveFile(target))
                       Assert.Equal("1100 1200 1400", Widths(target))
                       ' [2] is the third frame, counted from 0. With quality_50 set, the test
                       ' expects %C to report JPEG compression there.
                       Assert.Equal("JPEG", Tool("identify", "-format ""%C"" """ & target & "[2]""").Trim())
                       Assert.False(v.IsDocumentDirty)
                   End Sub)
    End Sub

    <Fact>
    Public Sub SaveFile_WithALaterPageUnreadable_FailsAndKeepsTheDocument()
        WithViewer(Sub(v)
                       ' Load returns the path of the loaded file, so the save below writes back
                       ' over the source.
                       Dim file = Load(v, 3)
                       Dim msgs As New List(Of String)
                       AddHandler v.Messages, Sub(id, m) msgs.Add(m)
                       ' Page 1's working file is overwritten with text and can no longer be
                       ' decoded. The save must fail with a message and leave the file on disk
                       ' with its three original widths.
                       IO.File.WriteAllText(Mpv(v).DC_GetPageFilename(1), "not a tiff")
                       Assert.False(v.SaveFile(file))
                       Assert.Contains(msgs, Function(m) m.StartsWith("Can't read tiff file"))
                       Assert.Equal("1100 1200 1300", Widths(file))
                   End Sub)
    End Sub

    <Fact>
    Public Sub NewDocument_CancelledAtTheSaveQuestion_KeepsThePages()
        WithViewer(Sub(v)
                       Load(v, 2)
                       ' The deletion marks the document dirty, so New asks whether to save.
                       v.DeleteCurrentPage()
                       Answer(Function(f) f.GetType().Name = "MessageBoxForm",
                              Sub(f) Find(Of Button)(f, Function(b) b.Text.Replace("&", "") = "Cancel").PerformClick())
                       ' Cancelling makes ShowMenu return False and keeps the one remaining page.
                       Assert.False(v.ShowMenu(VelmeVia.VelmeVia.ShowCommand.NewDialog, "", "", ""))
                       Assert.Equal(1, v.PageCount)
                       Assert.True(v.IsDocumentDirty)
                   End Sub)
    End Sub
End Class

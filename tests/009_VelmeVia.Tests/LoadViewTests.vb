Imports System.IO
Imports Atalasoft.Imaging.WinControls
Imports VK = VelmeVia.VelmeVia.KeyCommand

''' <summary>
''' Covers loading, the carousel, the page viewer's zoom and fit commands, page files, the scan
''' button, options kept through registry events, and relabelling.
''' </summary>
Public Class LoadViewTests
    <Fact>
    Public Sub LoadFile_ShowsOneThumbnailPerPage()
        WithViewer(Sub(v)
                       Dim file = Load(v, 3)
                       Assert.Equal(3, v.PageCount)
                       Dim carousel = Part(Of Telerik.WinControls.UI.RadCarousel)(v, "MyRadCarousel")
                       ' Items tagged "Dummy" are carousel filler. Only the rest are thumbnails,
                       ' one per page.
                       Dim thumbs = carousel.Items.Cast(Of Telerik.WinControls.UI.RadButtonElement)().Where(Function(i) CStr(i.Tag) <> "Dummy").ToList()
                       Assert.Equal(3, thumbs.Count)
                       Assert.All(thumbs, Sub(t) Assert.NotNull(t.Image))
                       Assert.Equal(file, v.LoadedFilename)
                       Assert.False(v.IsDocumentDirty)
                   End Sub)
    End Sub

    <Fact>
    Public Sub LoadFile_OfAMissingFile_FailsAndTellsWhy()
        WithViewer(Sub(v)
                       Dim msgs As New List(Of String)
                       ' The handler is attached before the call so the failure message is
                       ' captured.
                       AddHandler v.Messages, Sub(id, m) msgs.Add(m)
                       Assert.False(v.LoadFile("/nowhere/doc.tif"))
                       Assert.Contains(msgs, Function(m) m.StartsWith("File not found"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub LoadFile_OfAPageThatCantBeDecoded_FailsAndShowsTheCarousel()
        WithViewer(Sub(v)
                       Assert.False(v.LoadFile(MakeDamagedTiff(Path.Combine(TempDir(), "damaged.tif"))))
                       ' After a failed load the carousel stays visible rather than an empty
                       ' viewer.
                       Assert.True(Part(Of Control)(v, "MyRadCarousel").Visible)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ZoomInAndOut_OpensAndClosesThePageInTheViewer()
        WithViewer(Sub(v)
                       Load(v, 3)
                       ' Selects page 1, which is 1200 wide, before opening it in the viewer.
                       v.SendKeyCommand(VK.key_CarouselNext)
                       Dim wv = OpenViewer(v)
                       Assert.Equal(1200, wv.Image.Width)
                       Dim zoom = wv.Zoom
                       v.SendKeyCommand(VK.key_ViewerZoomIn)
                       ' Zoom changes are applied later, so WaitFor polls until the level rises
                       ' above the one captured before.
                       Assert.True(WaitFor(Function() wv.Zoom > zoom))
                       v.SendKeyCommand(VK.key_ViewerZoomOut)
                       ' From one level in, two steps out go past the opening level and hide the
                       ' viewer.
                       v.SendKeyCommand(VK.key_ViewerZoomOut)
                       Assert.True(WaitFor(Function() Not wv.Visible))
                   End Sub)
    End Sub

    <Fact>
    Public Sub FitWidthHeightAndOverview_SizeTheViewerToTheCarousel()
        WithViewer(Sub(v)
                       Load(v, 2)
                       Dim wv = Part(Of WorkspaceViewer)(v, "WorkspaceViewer1")
                       Dim carousel = Part(Of Control)(v, "MyRadCarousel")
                       Part(Of ToolStripMenuItem)(v, "PageWidthToolStripMenuItem").PerformClick()
                       Assert.True(wv.Visible)
                       ' Fit width leaves the viewer between half and all of the carousel's width.
                       ' Fit height does the same for height.
                       Assert.InRange(wv.Width, carousel.Width \ 2, carousel.Width)
                       Part(Of ToolStripMenuItem)(v, "PageHeightToolStripMenuItem").PerformClick()
                       Assert.InRange(wv.Height, carousel.Height \ 2, carousel.Height)
                       Part(Of ToolStripMenuItem)(v, "OverviewToolStripMenuItem").PerformClick()
                       Assert.False(wv.Visible)
                   End Sub)
    End Sub

    <Fact>
    Public Sub FitWidthAndHeight_OfAPageTooLarge_ZoomOutUntilItFits()
        WithViewer(Sub(v)
                       Load(v, 2)
                       Dim wv = OpenViewer(v)
                       Dim carousel = Part(Of Control)(v, "MyRadCarousel")
                       ' zoom in until the page is wider than the carousel; one level less fits
                       Do While wv.Image.Width * wv.Zoom <= carousel.Width
                           ' z is captured on each pass so the lambda compares against this step's
                           ' starting zoom. WaitFor makes the loop read the level only after the
                           ' step has applied. The loop ends once the shown width exceeds the
                           ' carousel.
                           Dim z = wv.Zoom
                           v.SendKeyCommand(VK.key_ViewerZoomIn)
                           Assert.True(WaitFor(Function() wv.Zoom > z))
                       Loop
                       Dim before = wv.Zoom
                       Part(Of ToolStripMenuItem)(v, "PageWidthToolStripMenuItem").PerformClick()
                       ' Fit width must zoom back out until the shown width is no more than the
                       ' carousel's width.
                       Assert.True(wv.Zoom < before)
                       Assert.InRange(wv.Image.Width * wv.Zoom, 0, carousel.Width)

                       ' Back to the overview and a fresh open, so the height check starts from
                       ' the opening zoom.
                       Part(Of ToolStripMenuItem)(v, "OverviewToolStripMenuItem").PerformClick()
                       wv = OpenViewer(v)
                       Do While wv.Image.Height * wv.Zoom <= carousel.Height
                           Dim z = wv.Zoom
                           v.SendKeyCommand(VK.key_ViewerZoomIn)
                           Assert.True(WaitFor(Function() wv.Zoom > z))
                       Loop
                       before = wv.Zoom
                       Part(Of ToolStripMenuItem)(v, "PageHeightToolStripMenuItem").PerformClick()
                       Assert.True(wv.Zoom < before)
                       Assert.InRange(wv.Image.Height * wv.Zoom, 0, carousel.Height)
                   End Sub)
    End Sub

    <Fact>
    Public Sub FitCommands_AfterTheWindowShrinksUnderAnOpenPage_DoNotFail()
        WithViewer(Sub(v)
                       Load(v, 2)
                       Dim wv = Part(Of WorkspaceViewer)(v, "WorkspaceViewer1")
                       For Each item In {"ToolStripMenuItem2", "PageWidthToolStripMenuItem", "PageHeightToolStripMenuItem"}
                           ' Each fit command starts from a page opened in the 700-high window.
                           ' The pump lets the resize lay out before the next step.
                           v.FindForm().Height = 700
                           Pump(100)
                           OpenViewer(v)
                           ' the page open at the first level is now taller than the carousel
                           v.FindForm().Height = 400
                           Pump(100)
                           Part(Of ToolStripMenuItem)(v, item).PerformClick()
                           ' Whatever the command does, the viewer is visible exactly when it
                           ' holds an image.
                           Assert.Equal(wv.Image IsNot Nothing, wv.Visible)
                       Next
                   End Sub)
    End Sub

    <Fact>
    Public Sub PageFilename_CoversThePagesOnly()
        WithViewer(Sub(v)
                       Load(v, 3)
                       Dim names = Enumerable.Range(0, 3).Select(Function(i) Mpv(v).DC_GetPageFilename(i)).ToList()
                       Assert.All(names, Sub(n) Assert.True(File.Exists(n), n))
                       ' Every page has its own existing file.
                       Assert.Equal(3, names.Distinct().Count())
                       ' An index past the last page gives an empty string.
                       Assert.Equal("", Mpv(v).DC_GetPageFilename(3))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ScanButton_RaisesScanRequest()
        WithViewer(Sub(v)
                       Dim requested = False
                       AddHandler v.ScanRequest, Sub() requested = True
                       ' The button is shown only with ShowScanButton set. The event is polled for
                       ' because it may arrive later.
                       v.ShowScanButton = True
                       Part(Of Button)(v, "Button1").PerformClick()
                       Assert.True(WaitFor(Function() requested))
                   End Sub)
    End Sub

    <Fact>
    Public Sub DisplayOptions_AreReadAndWrittenThroughTheRegistryEvents()
        ' The first action's checks expect reflection off and big thumbs on, which are the values
        ' the ReadRegistry handler hands back from this dictionary.
        Dim stored As New Dictionary(Of String, String) From {{"ShowReflection", "0"}, {"ShowBigThumbs", "1"}, {"ShowBackgroundImage", "0"}}
        Dim written As New List(Of String)
        WithViewer(Sub(v)
                       Dim carousel = Part(Of Telerik.WinControls.UI.RadCarousel)(v, "MyRadCarousel")
                       Assert.Equal(0.0, carousel.ItemReflectionPercentage)
                       Assert.True(Part(Of ToolStripMenuItem)(v, "ShowBigThumbsToolStripMenuItem").Checked)
                       ' Writes made during start-up are dropped, so only the click's write is
                       ' checked.
                       written.Clear()
                       Part(Of ToolStripMenuItem)(v, "ShowReflectionToolStripMenuItem").PerformClick()
                       Assert.True(carousel.ItemReflectionPercentage > 0)
                       Assert.Contains("VelmeVia/ShowReflection=1", written)
                   End Sub,
                   Sub(v)
                       ' The handler answers through the ByRef value and ignores the fallback.
                       AddHandler v.ReadRegistry, Sub(folder As String, key As String, ByRef value As String, fallback As String) value = stored(key)
                       AddHandler v.WriteRegistry, Sub(folder, key, value) written.Add(folder & "/" & key & "=" & value)
                   End Sub)
    End Sub

    <Fact>
    Public Sub SetLanguage_RelabelsWhateverTheCaseOfTheKeys()
        WithViewer(Sub(v)
                       ' The keys are given in lower and mixed case. Both labels still change, and
                       ' the language set before Load applies to the page label shown after it.
                       v.SetLanguage(New Dictionary(Of String, String) From {{"mpv_pageprefix_text", "Seite:"}, {"MPV_DeletePage_Text", "Seite löschen"}})
                       Load(v, 2)
                       Assert.Equal("Seite löschen", Part(Of Telerik.WinControls.UI.RadMenuItem)(v, "RMI_DelPage").Text)
                       Assert.StartsWith("Seite:", Part(Of Label)(v, "Label1").Text)
                   End Sub)
    End Sub
End Class

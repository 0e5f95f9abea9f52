Imports Atalasoft.Imaging

Public Class SelectionTests
    <Fact>
    Public Sub CropToSelection_KeepsOnlyTheSelectedPart()
        WithViewer(Sub(v)
                       Load(v, 2)
                       Dim wv = OpenViewer(v)
                       ' The selection is set directly on the workspace viewer, in pixels of the
                       ' opened page image.
                       wv.Selection.Bounds = New Rectangle(100, 100, 400, 300)
                       v.CropToSelection()
                       ' The first page's file is now exactly the 400×300 selection. The second
                       ' page stays, and the document counts as changed.
                       Assert.Equal(New Size(400, 300), PageSize(v, 0))
                       Assert.Equal(2, v.PageCount)
                       Assert.True(v.IsDocumentDirty)
                   End Sub)
    End Sub

    <Fact>
    Public Sub CropSelection_FillsTheSelectionWhite()
        WithViewer(Sub(v)
                       Load(v, 1)
                       Dim wv = OpenViewer(v)
                       ' Covers the "PAGE 1" text that PageBitmap draws at (60, 120) in 48-point
                       ' type. A darkest value below 100 proves the text is there before the
                       ' selection is filled.
                       Dim text As New Rectangle(40, 100, 900, 160)
                       Assert.True(Darkest(v, text) < 100)
                       wv.Selection.Bounds = text
                       v.CropSelection()
                       ' Page 1 is 1000 + 100 × 1 = 1100 pixels wide and 1400 high. Unlike
                       ' CropToSelection, filling the selection keeps the page size.
                       Assert.Equal(New Size(1100, 1400), PageSize(v, 0))
                       Assert.True(Darkest(v, text) > 200)
                   End Sub)
    End Sub

    ''' <summary>
    ''' Mono's X11 clipboard does not hand images back (Clipboard.GetImage gives Nothing), so only the
    ''' copy's own result is checked: a selection of at least 5 pixels is cropped and copied.
    ''' </summary>
    <Fact>
    Public Sub CopySelection_CopiesASelectionOfAtLeastFivePixels()
        WithViewer(Sub(v)
                       Load(v, 1)
                       v.CopyCurrentPageToClipboard()
                       Dim wv = OpenViewer(v)
                       ' A width of 4 is below the five-pixel minimum, so the copy is refused. The
                       ' 200×100 selection below is accepted.
                       wv.Selection.Bounds = New Rectangle(10, 20, 4, 100)
                       Assert.False(v.CopySelectionToClipboard())
                       wv.Selection.Bounds = New Rectangle(10, 20, 200, 100)
                       Assert.True(v.CopySelectionToClipboard())
                   End Sub)
    End Sub

    <Fact>
    Public Sub CutInTheCarousel_CopiesThePageBeforeRemovingIt()
        WithViewer(Sub(v)
                       Load(v, 2)
                       ' Clearing first means ContainsImage can only be satisfied by what the cut
                       ' put there.
                       Clipboard.Clear()
                       v.Clipboard_Cut()
                       Assert.True(Clipboard.ContainsImage())
                       Assert.Equal(1, v.PageCount)
                   End Sub)
    End Sub

    ''' <summary>The darkest grey value inside the rectangle of the first page.</summary>
    Private Function Darkest(v As VelmeVia.VelmeVia, r As Rectangle) As Integer
        ' Reads the first page's file from disk rather than the image on screen.
        Using img As New AtalaImage(Mpv(v).DC_GetPageFilename(0)), bmp = img.ToBitmap()
            Dim least = 255
            ' Samples every second pixel in each direction, a quarter of the rectangle, with Right
            ' and Bottom exclusive. Brightness from 0 to 1 is scaled to 0 to 255, and an empty
            ' rectangle gives 255.
            For y = r.Top To r.Bottom - 1 Step 2
                For x = r.Left To r.Right - 1 Step 2
                    least = Math.Min(least, CInt(bmp.GetPixel(x, y).GetBrightness() * 255))
                Next
            Next
            Return least
        End Using
    End Function
End Class

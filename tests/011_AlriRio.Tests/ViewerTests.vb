Imports System.Reflection
Imports Atalasoft.Imaging.WinControls
Imports Telerik.WinControls.UI

''' <summary>
''' These tests work the page viewer inside 011's viewer after a page has been scanned, reaching its
''' designer fields and protected handlers by reflection.
''' </summary>
Public Class ViewerTests

    <Fact>
    Public Sub DoubleClick_OpensThePageInTheViewerAndZoomsInAndOut()
        Using h As New Host()
            Host.Scan(h, 1)
            ' The predicate accepts every carousel, so the first one found is used.
            Dim carousel As RadCarousel = Host.Find(Of RadCarousel)(h.Viewer, Function(c) True)
            Dim ws As WorkspaceViewer = Host.Find(Of WorkspaceViewer)(h.Viewer, Function(c) c.Name = "WorkspaceViewer1")
            ' The double-click is raised at the middle of the carousel, where the selected page
            ' lies.
            Invoke(carousel, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, carousel.Width \ 2, carousel.Height \ 2, 0))
            Assert.True(ws.Visible)
            Assert.True(ws.Width <= carousel.Width AndAlso ws.Height <= carousel.Height)
            ' 011 gives the keypad + and - to the camera, so the page is zoomed from the viewer's menu (Options > Zoom).
            Dim zoom As Func(Of String, ToolStripMenuItem) = Function(s) DirectCast(ViewerMember(h, "_" & s & "ToolStripMenuItem"), ToolStripMenuItem)
            Dim dZoom As Double = ws.Zoom
            zoom("ZoomIn").PerformClick()
            Host.WaitFor(Function() ws.Zoom > dZoom)
            ' Ten zoom-outs, each with time for the viewer to act, are meant to go past the single
            ' zoom-in and back to the carousel.
            For i As Integer = 1 To 10
                zoom("ZoomOut").PerformClick()
                Host.Pump(100)
            Next
            Assert.False(ws.Visible)   ' zoomed out to the carousel
            Assert.Equal(1, h.Viewer.PageCount)
        End Using
    End Sub

    <Fact>
    Public Sub RotateByAngle_TurnsThePageAndLeavesTheWindowUsable()
        Using h As New Host()
            Host.Scan(h, 1)
            ' The size is read from the selected carousel item's image, which is the page's
            ' thumbnail.
            Dim thumb As Func(Of Size) = Function() DirectCast(Host.Find(Of RadCarousel)(h.Viewer, Function(c) True).SelectedItem, RadButtonItem).Image.Size
            Dim before As Size = thumb()
            Host.Answer(Function(f) f.GetType().Name = "frmRotate",
                        Sub(f)
                            Host.Find(Of TextBox)(f, Function(t) t.Name = "TextBox1").Text = "90"
                            Host.Find(Of Button)(f, Function(b) b.Name = "btn_OK").PerformClick()
                        End Sub)
            DirectCast(ViewerMember(h, "_RMI_RotatePageAngle"), RadMenuItem).PerformClick()
            ' A 90° turn swaps the sides: a thumbnail of w × h becomes h × w.
            Host.WaitFor(Function() thumb() = New Size(before.Height, before.Width))
            Assert.True(h.Form.Enabled)   ' the dialog gave its result: the window takes input again
            ' A further scan that has to add a page shows that the main window still works after
            ' the modal rotate dialog.
            Host.Scan(h, 1)
        End Using
    End Sub

    ''' <summary>A designer field of the page viewer (009's Multipage_Viewer) inside 011's viewer.</summary>
    Private Shared Function ViewerMember(ByVal h As Host, ByVal strField As String) As Object
        ' The page viewer is searched for through all nested controls, and the first match is
        ' used.
        Dim mpv As Object = h.Viewer.Controls.Find("Multipage_Viewer1", True)(0)
        Return mpv.GetType().GetField(strField, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(mpv)
    End Function

    Private Shared Sub Invoke(ByVal c As Control, ByVal strMethod As String, ByVal e As EventArgs)
        ' Control's protected handler is called directly, followed by 300 ms of pumping so the
        ' viewer can react before the checks.
        GetType(Control).GetMethod(strMethod, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, New Object() {e})
        Host.Pump(300)
    End Sub
End Class

Imports System.IO
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.UI

''' <summary>
''' These tests show the main window and check each way of taking a page, including the automatic
''' ones, through the viewer's page count.
''' </summary>
Public Class ScanTests

    <Fact>
    Public Sub Start_ShowsRibbonArchiveBrowserViewerAndLiveCamera()
        Using h As New Host()
            Assert.True(h.Part(Of RadRibbonBar)("RibbonBar").Visible)
            Dim folders As LogicNP.FolderViewControl.FolderView = h.Part(Of LogicNP.FolderViewControl.FolderView)("FolderView1")
            ' The folder tree and the file view are both expected on the archive folder that Host
            ' wrote to the settings.
            Assert.Equal(h.Archive, folders.SelectedNode.Path)
            Assert.Equal(h.Archive, h.Part(Of LogicNP.FileViewControl.FileView)("FileView1").CurrentFolder)
            Assert.True(h.Viewer.Visible)
            Assert.True(h.Cam.Visible)
            Assert.Equal(3, h.Cam.GetConnectionStatus())
        End Using
    End Sub

    <Fact>
    Public Sub Scan_RibbonButtonViewerButtonAndSpace_EachMakeAPage()
        Using h As New Host()
            ' Host deletes the temp AlriRio folder only if it was not there before, so earlier
            ' snapshots may remain. The count is taken before and after, and the difference is
            ' compared.
            Dim snapshots As Func(Of Integer) = Function() Directory.GetFiles(Path.Combine(Path.GetTempPath(), "AlriRio"), "sceye_????.jpg").Length
            Dim iSnapshots As Integer = snapshots()
            h.Part(Of RadButtonElement)("RB_Snapshot").PerformClick()
            Host.WaitFor(Function() h.Viewer.PageCount = 1)
            ' The viewer's own button is found by name among its nested controls.
            Host.Find(Of Button)(h.Viewer, Function(b) b.Name = "Button1").PerformClick()
            Host.WaitFor(Function() h.Viewer.PageCount = 2)
            ' Space goes to the camera control's KeyDown, just as the keypad keys do.
            h.Press(Keys.Space)
            Host.WaitFor(Function() h.Viewer.PageCount = 3)
            Assert.True(h.Viewer.IsDocumentDirty)
            Assert.Equal(iSnapshots + 3, snapshots())   ' each snapshot under a number of its own
        End Using
    End Sub

    <Fact>
    Public Sub AutoSnapshot_TakesAPageWhenANewDocumentLiesUnderTheCamera()
        Using h As New Host()
            h.Part(Of RadToggleButtonElement)("RTB_AutoSnapshot").ToggleState = ToggleState.On
            ' Nothing has changed under the camera for a second, so automatic snapshot must not
            ' have taken a page yet.
            Host.Pump(1000)
            Assert.Equal(0, h.Viewer.PageCount)
            ' A new colour rewrites the file that SC_CAMERA_IMAGE points to, so the camera sees a
            ' different document.
            h.PutDocument(Color.LightYellow)
            Host.WaitFor(Function() h.Viewer.PageCount = 1)
            Host.Pump(1000)
            Assert.Equal(1, h.Viewer.PageCount)   ' the same document again is no new one
        End Using
    End Sub

    <Fact>
    Public Sub TimeScan_TakesPagesAtItsInterval()
        ' The seed writes the interval as a string, in seconds, as SettingsTests reads 85 for a
        ' slider position of 1 min 25 s.
        Using h As New Host(Sub(k) k.SetValue("TimeScanInterval", "1"))
            Dim timeScan As RadToggleButtonElement = h.Part(Of RadToggleButtonElement)("RTB_TimeScan")
            timeScan.ToggleState = ToggleState.On
            Host.WaitFor(Function() h.Viewer.PageCount = 2, 15000)
            timeScan.ToggleState = ToggleState.Off
            ' The count is read after switching off, because a page may have arrived between
            ' reaching 2 and the toggle.
            Dim n As Integer = h.Viewer.PageCount
            Host.Pump(3000)
            Assert.Equal(n, h.Viewer.PageCount)
        End Using
    End Sub

End Class

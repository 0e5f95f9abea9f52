Imports System.IO
Imports System.Reflection
Imports LogicNP.FileViewControl
Imports LogicNP.FolderViewControl
Imports Telerik.WinControls.UI

Public Class BrowserTests

    <Fact>
    Public Sub FolderClick_SetAndGoToArchiveFolder()
        Using h As New Host()
            Dim folders As FolderView = h.Part(Of FolderView)("FolderView1")
            Dim other As String = Directory.CreateDirectory(Path.Combine(h.Archive, "other")).FullName

            ' a click on a folder makes it the folder the documents go to, for this session
            ClickFolder(folders, other)
            Assert.Equal(other, h.Part(Of String)("strArchiveFolder"))
            Assert.Equal(h.Archive, h.Part(Of AlriRio.ClsSettings)("gSettings").ArchiveFolder)

            ' "go to archive folder" goes back to the one of the settings
            h.Part(Of RadButtonElement)("RB_GotToArchiveFolder").PerformClick()
            Assert.Equal(h.Archive, h.Part(Of String)("strArchiveFolder"))
            Assert.Equal(h.Archive, folders.SelectedNode.Path)

            ' "set archive folder" makes the selected folder the one of the settings
            ClickFolder(folders, other)
            h.Part(Of RadButtonElement)("RB_SetArchiveFolder").PerformClick()
            Assert.Equal(other, h.Part(Of AlriRio.ClsSettings)("gSettings").ArchiveFolder)
            h.Part(Of RadButtonElement)("RB_GotToArchiveFolder").PerformClick()
            Assert.Equal(other, h.Part(Of String)("strArchiveFolder"))
        End Using
    End Sub

    <Fact>
    Public Sub Files_TiffOpensInTheViewerAndShowsItsPreview()
        Using h As New Host()
            Host.Scan(h, 2)
            Host.Answer(AddressOf Host.IsSaveDialog, Sub(f) Host.Click(f, "Save"))
            h.Press(Keys.Control Or Keys.S)
            Dim tiff As String = Directory.GetFiles(h.Archive).Single()
            h.Call("NewFile", True)
            File.WriteAllText(Path.Combine(h.Archive, "note.txt"), "note")
            Dim files As FileView = h.Part(Of FileView)("FileView1")
            files.RefreshView()

            ' another file is left to the system: the viewer stays empty
            Mouse(files, "OnMouseDoubleClick", ItemOf(files, "note.txt"), 2)
            Assert.Equal(0, h.Viewer.PageCount)

            ' resting on the TIFF shows its preview with the page count; leaving closes it
            Mouse(files, "OnMouseMove", ItemOf(files, Path.GetFileName(tiff)), 0)
            Host.WaitFor(Function() h.Part(Of AlriRio.Form4)("Preview") IsNot Nothing AndAlso h.Part(Of AlriRio.Form4)("Preview").Visible)
            Assert.StartsWith("2 ", Host.Find(Of Label)(h.Part(Of AlriRio.Form4)("Preview"), Function(l) l.Name = "Label3").Text)
            files.GetType().GetMethod("OnMouseLeave", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(files, {EventArgs.Empty})
            Assert.Null(h.Part(Of AlriRio.Form4)("Preview"))

            ' a double click opens it in the viewer
            Mouse(files, "OnMouseDoubleClick", ItemOf(files, Path.GetFileName(tiff)), 2)
            Assert.Equal(2, h.Viewer.PageCount)
            Assert.Equal(tiff, h.Part(Of String)("g_strFilename"))
        End Using
    End Sub

    ''' <summary>A left click on the folder's node in the tree.</summary>
    Private Shared Sub ClickFolder(ByVal folders As FolderView, ByVal strFolder As String)
        folders.SelectNode(strFolder, True, True)
        Dim node As TreeNode = folders.SelectedNode
        Dim args As New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, node.Bounds.X + node.Bounds.Width \ 2, node.Bounds.Y + node.Bounds.Height \ 2)
        GetType(TreeView).GetMethod("OnNodeMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(folders, {args})
    End Sub

    Private Shared Function ItemOf(ByVal files As FileView, ByVal strName As String) As ListViewItem
        Return files.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = strName)
    End Function

    ''' <summary>A mouse event of the left button (iClicks 0: a move) on the middle of the item.</summary>
    Private Shared Sub Mouse(ByVal files As FileView, ByVal strEvent As String, ByVal item As ListViewItem, ByVal iClicks As Integer)
        Dim r As Rectangle = item.Bounds
        Dim args As New MouseEventArgs(If(iClicks = 0, MouseButtons.None, MouseButtons.Left), iClicks, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)
        files.GetType().GetMethod(strEvent, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(files, {args})
        Host.Pump(100)
    End Sub

End Class

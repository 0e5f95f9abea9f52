Imports System.IO

Public Class LoadViewTests
    <Fact>
    Public Sub LoadFile_ShowsOneThumbnailPerPage()
        WithViewer(Sub(v)
                       Dim file = MakeTiff(Path.Combine(TempDir(), "doc.tif"), 3)
                       Dim msgs As New List(Of String)
                       AddHandler v.Messages, Sub(id, m) msgs.Add(m)
                       Dim ok = v.LoadFile(file)
                       Assert.True(ok, String.Join("|", msgs))
                       Assert.True(3 = v.PageCount, String.Join("|", msgs))
                       Dim carousel = Part(Of Telerik.WinControls.UI.RadCarousel)(v, "MyRadCarousel")
                       Dim thumbs = carousel.Items.Cast(Of Telerik.WinControls.UI.RadButtonElement)().Where(Function(i) CStr(i.Tag) <> "Dummy").ToList()
                       Assert.Equal(3, thumbs.Count)
                       Assert.All(thumbs, Sub(t) Assert.NotNull(t.Image))
                       Assert.Equal(file, v.LoadedFilename)
                   End Sub)
    End Sub
End Class

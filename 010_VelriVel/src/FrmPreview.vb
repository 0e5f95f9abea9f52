' When the form closes, disposes the viewer's image, if any, then clears the viewer's reference to
' it.
Imports Atalasoft.Imaging.WinControls

Public Class FrmPreview
    Private Sub FrmPreview_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If (Me.ImageViewer1.Image Is Nothing = False) Then
            Me.ImageViewer1.Image.Dispose()
            Me.ImageViewer1.Image = Nothing
        End If
    End Sub
End Class

''' <summary>
''' Asks for the file format of a new transfer target (frmStoreSelection's new-target button):
''' TIFF, PDF or, with a licence, PDF with text recognition. The caller reads the radio buttons
''' after ShowDialog; TIFF is chosen until another is picked.
''' </summary>
Public Class frmSaveFormat

    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class

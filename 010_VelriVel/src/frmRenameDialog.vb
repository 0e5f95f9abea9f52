''' <summary>
''' Asks for the new name of a page file (F2 on a thumbnail). The caller reads m_bOK and
''' TextBox_Filename after ShowDialog; the file's extension is kept by the caller.
''' </summary>
Public Class frmRenameDialog

    ''' <summary>True once OK was pressed.</summary>
    Public m_bOK As Boolean = False

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        m_bOK = True
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        m_bOK = False
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

End Class

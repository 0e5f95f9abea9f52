''' <summary>
''' Asks for the file name of the next pages (Form1's file-name button). A name with a counter
''' between two '#' ("Invoice #001#") is counted on by Form1 after each page. OK takes the name
''' only when it is not blank and holds none of the characters strMessage lists; Cancel leaves
''' Dateiname empty, so the caller keeps its name.
''' </summary>
Public Class DateinamenDlg

    ''' <summary>The name chosen with OK, else "".</summary>
    Public Dateiname As String = ""
    ''' <summary>Shown when the name is blank or holds a character a file name can't have.</summary>
    Public strMessage As String = ""

    Private Const INVALIDCHARS As String = """/\*?<>|:"

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim strName As String = TB_Dateiname.Text.Trim
        If strName.Length = 0 OrElse strName.IndexOfAny(INVALIDCHARS.ToCharArray()) >= 0 Then
            MsgBox(strMessage, MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End If
        Dateiname = strName
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Dateiname = ""
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class

Public Class FrmHinweisDialog

    ''' <summary>
    ''' Builds the designer controls. The hint text, label and the m_strDialog key are set by the
    ''' caller afterwards.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' The dialog key is sent along so one handler can tell which hint the "don't show again" box
    ''' belongs to.
    ''' </summary>
    Public Delegate Sub CheckBoxClickedEventHandler(ByVal bChecked As Boolean, ByVal strDialog As String)
    Public Event CheckBoxClicked As CheckBoxClickedEventHandler

    ''' <summary>
    ''' This runs on every change of the check state, including one set from code.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            RaiseEvent CheckBoxClicked(True, m_strDialog)
        Else
            RaiseEvent CheckBoxClicked(False, m_strDialog)
        End If
    End Sub

    Public m_strDialog As String

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Hiding rather than closing keeps the instance and its check state for the next time it
        ' is shown; the result ends the dialog first, as a modal form only hidden leaves its owner disabled on Mono.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub
End Class

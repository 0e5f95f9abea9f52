' Partial form class that declares event-bound timers, a background worker and helper dialogs,
' replaces the window's title bar with a sizable dialog frame, and copies named string settings
' from a fixed older registry key into the current one. Every field is WithEvents, so handlers can
' attach to it through Handles clauses.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Vom Designer generierter Code "


    Private WithEvents Timer_Snapshot As System.Windows.Forms.Timer
    Private WithEvents m_BackgroundWorker As System.ComponentModel.BackgroundWorker
    Private WithEvents m_ProgressTimer As System.Windows.Forms.Timer
    Private WithEvents m_frmExportProgressbarList As frmProgressbarList
    Private WithEvents m_tmrPageTimeout As System.Windows.Forms.Timer
    Private WithEvents m_tmrNewObjDetected_PauseSymbol As System.Windows.Forms.Timer
    Private WithEvents m_tmrTWAINKeepAlive As System.Windows.Forms.Timer
    Private WithEvents m_tmrCloseAppTimer As System.Windows.Forms.Timer
    Private WithEvents m_FrmPreviewCloseTimer As System.Windows.Forms.Timer
    Private WithEvents m_tmrRefreshTimer As System.Windows.Forms.Timer
    Private WithEvents m_frmHinweisDialog As FrmHinweisDialog
    Private WithEvents m_IntroHelp As ctrlIntroHelp
    Private WithEvents m_tmrFlashPlayAgain As System.Windows.Forms.Timer

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            ' The base parameters are read when the window handle is created, so these style
            ' changes take effect at that point. The caption bits are cleared before the frame
            ' bits are ORed in, so the later Or is not undone.
            Dim construct As System.Windows.Forms.CreateParams = MyBase.CreateParams
            construct.Style = construct.Style And Not WS_CAPTION
            construct.Style = construct.Style Or WS_DLGFRAME
            construct.Style = construct.Style Or WS_THICKFRAME
            Return construct
        End Get
    End Property

    ''' <summary>
    ''' The old key's value wins, and strDefault is the fallback. If both are empty or only
    ''' whitespace, nothing is written and any existing current value is kept.
    ''' </summary>
    Private Sub TransferRegValue(ByVal strValueName As String, Optional ByVal strDefault As String = "")
        Dim objOldReg As ClsRegistry

        objOldReg = New ClsRegistry("Software\Telratro\sceye4\velrivel")

        Dim strValue As String
        strValue = objOldReg.GetStrValue("", strValueName, "", False)

        ' Trim means a whitespace-only old value counts as missing. For example, an old value of "
        ' " with a default of "1" writes "1".
        If strValue.Trim.Length > 0 Then
            m_clsRegistry.WriteStrValue("", strValueName, strValue, False)
        ElseIf strDefault.Trim.Length > 0 Then
            m_clsRegistry.WriteStrValue("", strValueName, strDefault, False)
        End If

        objOldReg = Nothing

    End Sub
#End Region


End Class

' Gathers several main-form duties: temp-folder cleanup, the modal options dialog, one-time notice
' dialogs, the first-start version check, theme loading, and the event handlers of the m_IntroHelp
' panel and two ribbon toggle buttons. The options handler reads current values from the registry
' and CamControl1, shows frmOptions modally, then writes back only what the dialog reports as
' confirmed or changed. The intro panel and the form talk through events. QueryNavigate intercepts
' marker URLs to close the panel or schedule a replay, and the replay goes through
' m_tmrFlashPlayAgain into DoPlayFlashAgain. GetAdditionalURLInfos answers the panel's request for
' query parameters, using the serial number stored in the registry.
Imports Microsoft.Win32
Imports System.Threading
Imports System.Text
Imports System.IO
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region "CleanupFiles"
    ''' <summary>
    ''' Deletes each file directly in m_strTempfolder (subfolders are not searched) that has no file
    ''' of the same name in m_strTempFolder_Thumbs. Files that still have a thumbnail are kept.
    ''' </summary>
    Private Sub CleanupTargetFolder()

        Dim strThumbnailFN As String
        For Each strFilename As String In System.IO.Directory.GetFiles(m_strTempfolder)
            ' The path is built by plain string concatenation, so m_strTempFolder_Thumbs must
            ' already end with a path separator.
            strThumbnailFN = m_strTempFolder_Thumbs + GetFilenameOnly(strFilename, True)
            If System.IO.File.Exists(strThumbnailFN) = False Then
                ' A failed delete is retried once after a 100 ms pause. If the first attempt
                ' succeeded, the second call finds no file, and File.Delete does not throw for a
                ' missing file. A failure on the retry is swallowed and the file stays.
                Try
                    System.IO.File.Delete(strFilename)
                Catch ex As Exception
                    System.Threading.Thread.Sleep(100)

                End Try
                Try
                    System.IO.File.Delete(strFilename)
                Catch ex As Exception

                End Try
            End If

        Next

    End Sub

#End Region

#Region "CheckForCloseApp"


    ''' <summary>
    ''' Both timers are switched off before Close so that neither can tick again while the form
    ''' shuts down.
    ''' </summary>
    Private Sub m_tmrCloseAppTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_tmrCloseAppTimer.Tick
        m_tmrCloseAppTimer.Enabled = False
        m_tmrTWAINKeepAlive.Enabled = False
        Me.Close()

    End Sub


#End Region

#Region "HinweisDialoge"

    ''' <summary>
    ''' Only the "HinweisDialog_Colormode" id is mapped to a registry flag. Any other id leaves
    ''' iDialogEnabled at 0, so nothing is shown. The flag defaults to "1", so the notice appears
    ''' until the user opts out through the checkbox handled below.
    ''' </summary>
    Private Sub ShowHinweisDialog(strDialog As String)
        Dim iDialogEnabled As Integer = 0

        Select Case strDialog
            Case "HinweisDialog_Colormode"
                iDialogEnabled = m_clsRegistry.GetStrValue("AddDialogs", "colormode", "1", False)
        End Select

        If iDialogEnabled = "1" Then

            If m_frmHinweisDialog IsNot Nothing Then
                m_frmHinweisDialog = Nothing
            End If

            m_frmHinweisDialog = New FrmHinweisDialog
            m_frmHinweisDialog.StartPosition = FormStartPosition.CenterParent


            ' All captions come from language keys built as the dialog id plus a fixed suffix, so
            ' each new dialog id needs matching entries under those suffixes.
            m_frmHinweisDialog.Text = m_clsLanguage.GetText(strDialog & "_Titel_Text", "")
            m_frmHinweisDialog.Button1.Text = m_clsLanguage.GetText(strDialog & "_Button1_Text", "")
            m_frmHinweisDialog.CheckBox1.Text = m_clsLanguage.GetText(strDialog & "_CheckBox_Text", "")
            m_frmHinweisDialog.Label1.Text = m_clsLanguage.GetText(strDialog & "_HinweisTextTitel_Text", "")

            m_frmHinweisDialog.TextBox1.Text = ""
            ' The body is assembled from nine numbered entries, _HauptText_1_Text through
            ' _HauptText_9_Text, each followed by a line break. An entry that yields no text still
            ' adds an empty line.
            For idx1 As Integer = 1 To 9
                m_frmHinweisDialog.TextBox1.Text = m_frmHinweisDialog.TextBox1.Text & m_clsLanguage.GetText(strDialog & "_HauptText_" & idx1 & "_Text", "") & vbNewLine
            Next
            m_frmHinweisDialog.TextBox1.Text = m_frmHinweisDialog.TextBox1.Text.TrimEnd("")

            ' The id is stored on the dialog so that its CheckBoxClicked event can report which
            ' notice it belongs to, and the handler below can pick the matching registry value.
            m_frmHinweisDialog.m_strDialog = strDialog
            m_frmHinweisDialog.ShowDialog()

            ' Setting the WithEvents field to Nothing after Dispose detaches the CheckBoxClicked
            ' handler from the finished dialog.
            m_frmHinweisDialog.Dispose()
            m_frmHinweisDialog = Nothing

            Show()

        End If
    End Sub

    ''' <summary>
    ''' Only a checked box writes anything, storing "0" so the notice is suppressed from then on.
    ''' Unchecking it again does not restore "1".
    ''' </summary>
    Private Sub m_frmHinweisDialog_CheckBoxClicked(bChecked As Boolean, strDialog As String) Handles m_frmHinweisDialog.CheckBoxClicked
        If bChecked Then
            Select Case strDialog
                Case "HinweisDialog_Colormode"
                    m_clsRegistry.WriteStrValue("AddDialogs", "colormode", "0", False)
            End Select
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Shows the options dialog filled with the current timeout, auto-detection sensibility,
    ''' fast-mode state and OCR language, then applies the results. Each group follows its own rule:
    ''' the trackbars need OK, fast mode needs the dirty flag, and OCR needs the licence check.
    ''' </summary>
    Private Sub RB_AdjustTimeSettings_Click(sender As Object, e As EventArgs) Handles RB_AdjustTimeSettings.Click

        Dim iTimeoutCount As Integer

        ' The stored timeout is read as a string with a default of "20". A non-numeric value falls
        ' back to 20. A numeric value with decimals is rounded by CInt, so "20.7" becomes 21.
        Dim strTimeoutCount As String = m_clsRegistry.GetStrValue("", "PageTimeoutCount", "20", False)
        If IsNumeric(strTimeoutCount) Then
            iTimeoutCount = CInt(strTimeoutCount)
        Else
            iTimeoutCount = 20
        End If


        ' The sensibility is taken live from the camera control rather than from the registry.
        Dim iAutoDetectionSensibility As Integer = CamControl1.GetAutoDetectionSensibility()


        Dim strDesc01, strDescLow01, strDescHigh01 As String
        Dim strDesc02, strDescLow02, strDescHigh02 As String
        Dim strOKBtn As String
        Dim strCancelBtn As String
        Dim strTitle As String

        strDesc01 = m_clsLanguage.GetText("SBE_Options_Desc1_Text", "MultiPage timeout")
        strDescLow01 = m_clsLanguage.GetText("SBE_Options_Desc_Low1_Text", "Buffer will be closed fast")
        strDescHigh01 = m_clsLanguage.GetText("SBE_Options_Desc_High1_Text", "Buffer will be closed slow")

        strDesc02 = m_clsLanguage.GetText("SBE_Options_Desc2_Text", "Autodetection sensibility")
        strDescLow02 = m_clsLanguage.GetText("SBE_Options_Desc_Low2_Text", "fast auto snapshot")
        strDescHigh02 = m_clsLanguage.GetText("SBE_Options_Desc_High2_Text", "slow auto snapshot")
        strOKBtn = m_clsLanguage.GetText("SBE_Options_OKBtn_Text", "OK")
        strCancelBtn = m_clsLanguage.GetText("SBE_Options_CancelBtn_Text", "Cancel")
        strTitle = m_clsLanguage.GetText("SBE_Options_WindowTitle_Text", "Timeout options")

        ' The first trackbar gets 20 and 100 together with the stored timeout, and the second gets
        ' 1 and 10 together with the sensibility. The values chosen in the dialog come back as
        ' iCurrentValue1 and iCurrentValue2.
        Dim oData As New TBData(20, 100, iTimeoutCount, strDesc01, strDescLow01, strDescHigh01, 1, 10, iAutoDetectionSensibility, strDesc02, strDescLow02, strDescHigh02, strOKBtn, strCancelBtn, strTitle)
        Dim frmOptions As New frmOptions(oData)

        frmOptions.Text = m_clsLanguage.GetText("Ribbonbar_Button_SoftwareSettings_Text", "Software Settings")
        frmOptions.GroupBox1.Text = m_clsLanguage.GetText("SBE_Options_WindowTitle_Text", "")
        frmOptions.GroupBox2.Text = m_clsLanguage.GetText("FrmSoftwareSettings_FastModeGroup_Text", "")
        frmOptions.RB_FastMode_on.Text = m_clsLanguage.GetText("FrmSoftwareSettings_FastModeOn_Text", "")
        frmOptions.RB_FastMode_off.Text = m_clsLanguage.GetText("FrmSoftwareSettings_FastModeOff_Text", "")
        frmOptions.GroupBox3.Text = m_clsLanguage.GetText("SBE_Options_OCRLanguage_Text", "OCR languages")

        frmOptions.RB_OCR_Lang1.Text = m_clsLanguage.GetText("SBE_Options_OCR_Lang_EN", "english")
        frmOptions.RB_OCR_Lang2.Text = m_clsLanguage.GetText("SBE_Options_OCR_Lang_DE", "german")
        frmOptions.RB_OCR_Lang3.Text = m_clsLanguage.GetText("SBE_Options_OCR_Lang_FR", "french")
        frmOptions.RB_OCR_Lang4.Text = m_clsLanguage.GetText("SBE_Options_OCR_Lang_ES", "spanish")
        frmOptions.RB_OCR_Lang5.Text = m_clsLanguage.GetText("SBE_Options_OCR_Lang_IT", "italian")
        frmOptions.RB_OCR_Lang6.Text = m_clsLanguage.GetText("SBE_Options_OCR_Lang_TR", "turkish")
        frmOptions.RB_OCR_Lang7.Text = m_clsLanguage.GetText("SBE_Options_OCR_Lang_RU", "russian")
        frmOptions.RB_OCR_Lang8.Text = m_clsLanguage.GetText("SBE_Options_OCR_Lang_NL", "dutch")
        frmOptions.RB_OCR_Lang9.Text = m_clsLanguage.GetText("SBE_Options_OCR_Lang_PL", "polish")

        ' A separate ClsRegistry instance reads and writes the OCR language under an explicit key
        ' path with the last argument True. The m_clsRegistry calls instead pass an empty section
        ' and False.
        Dim oRegistry As New ClsRegistry

        Dim iFastMode As Integer = 0
        ' GetFastModeStatus fills iFastMode by reference. Any value above zero shows fast mode as
        ' on.
        CamControl1.GetFastModeStatus(iFastMode)
        If iFastMode > 0 Then
            frmOptions.RB_FastMode_on.Checked = True
            frmOptions.RB_FastMode_off.Checked = False
        Else
            frmOptions.RB_FastMode_on.Checked = False
            frmOptions.RB_FastMode_off.Checked = True
        End If

        ' The stored code is lowercased and mapped to one radio button: en→1, de→2, fr→3, es→4,
        ' it→5, tr→6, ru→7, nl→8, pl→9. A missing value defaults to "de", and an unrecognised code
        ' selects English. Every branch sets all nine buttons explicitly.
        Select Case oRegistry.GetStrValue("Software\Telratro\sceye5\velrivel", "OCRLanguage", "de", True).ToLower
            Case "en"
                frmOptions.RB_OCR_Lang1.Checked = True
                frmOptions.RB_OCR_Lang2.Checked = False
                frmOptions.RB_OCR_Lang3.Checked = False
                frmOptions.RB_OCR_Lang4.Checked = False
                frmOptions.RB_OCR_Lang5.Checked = False
                frmOptions.RB_OCR_Lang6.Checked = False
                frmOptions.RB_OCR_Lang7.Checked = False
                frmOptions.RB_OCR_Lang8.Checked = False
                frmOptions.RB_OCR_Lang9.Checked = False
            Case "de"
                frmOptions.RB_OCR_Lang1.Checked = False
                frmOptions.RB_OCR_Lang2.Checked = True
                frmOptions.RB_OCR_Lang3.Checked = False
                frmOptions.RB_OCR_Lang4.Checked = False
                frmOptions.RB_OCR_Lang5.Checked = False
                frmOptions.RB_OCR_Lang6.Checked = False
                frmOptions.RB_OCR_Lang7.Checked = False
                frmOptions.RB_OCR_Lang8.Checked = False
                frmOptions.RB_OCR_Lang9.Checked = False
            Case "it"
                frmOptions.RB_OCR_Lang1.Checked = False
                frmOptions.RB_OCR_Lang2.Checked = False
                frmOptions.RB_OCR_Lang3.Checked = False
                frmOptions.RB_OCR_Lang4.Checked = False
                frmOptions.RB_OCR_Lang5.Checked = True
                frmOptions.RB_OCR_Lang6.Checked = False
                frmOptions.RB_OCR_Lang7.Checked = False
                frmOptions.RB_OCR_Lang8.Checked = False
                frmOptions.RB_OCR_Lang9.Checked = False
            Case "es"
                frmOptions.RB_OCR_Lang1.Checked = False
                frmOptions.RB_OCR_Lang2.Checked = False
                frmOptions.RB_OCR_Lang3.Checked = False
                frmOptions.RB_OCR_Lang4.Checked = True
                frmOptions.RB_OCR_Lang5.Checked = False
                frmOptions.RB_OCR_Lang6.Checked = False
                frmOptions.RB_OCR_Lang7.Checked = False
                frmOptions.RB_OCR_Lang8.Checked = False
                frmOptions.RB_OCR_Lang9.Checked = False
            Case "fr"
                frmOptions.RB_OCR_Lang1.Checked = False
                frmOptions.RB_OCR_Lang2.Checked = False
                frmOptions.RB_OCR_Lang3.Checked = True
                frmOptions.RB_OCR_Lang4.Checked = False
                frmOptions.RB_OCR_Lang5.Checked = False
                frmOptions.RB_OCR_Lang6.Checked = False
                frmOptions.RB_OCR_Lang7.Checked = False
                frmOptions.RB_OCR_Lang8.Checked = False
                frmOptions.RB_OCR_Lang9.Checked = False
            Case "tr"
                frmOptions.RB_OCR_Lang1.Checked = False
                frmOptions.RB_OCR_Lang2.Checked = False
                frmOptions.RB_OCR_Lang3.Checked = False
                frmOptions.RB_OCR_Lang4.Checked = False
                frmOptions.RB_OCR_Lang5.Checked = False
                frmOptions.RB_OCR_Lang6.Checked = True
                frmOptions.RB_OCR_Lang7.Checked = False
                frmOptions.RB_OCR_Lang8.Checked = False
                frmOptions.RB_OCR_Lang9.Checked = False
            Case "ru"
                frmOptions.RB_OCR_Lang1.Checked = False
                frmOptions.RB_OCR_Lang2.Checked = False
                frmOptions.RB_OCR_Lang3.Checked = False
                frmOptions.RB_OCR_Lang4.Checked = False
                frmOptions.RB_OCR_Lang5.Checked = False
                frmOptions.RB_OCR_Lang6.Checked = False
                frmOptions.RB_OCR_Lang7.Checked = True
                frmOptions.RB_OCR_Lang8.Checked = False
                frmOptions.RB_OCR_Lang9.Checked = False
            Case "nl"
                frmOptions.RB_OCR_Lang1.Checked = False
                frmOptions.RB_OCR_Lang2.Checked = False
                frmOptions.RB_OCR_Lang3.Checked = False
                frmOptions.RB_OCR_Lang4.Checked = False
                frmOptions.RB_OCR_Lang5.Checked = False
                frmOptions.RB_OCR_Lang6.Checked = False
                frmOptions.RB_OCR_Lang7.Checked = False
                frmOptions.RB_OCR_Lang8.Checked = True
                frmOptions.RB_OCR_Lang9.Checked = False
            Case "pl"
                frmOptions.RB_OCR_Lang1.Checked = False
                frmOptions.RB_OCR_Lang2.Checked = False
                frmOptions.RB_OCR_Lang3.Checked = False
                frmOptions.RB_OCR_Lang4.Checked = False
                frmOptions.RB_OCR_Lang5.Checked = False
                frmOptions.RB_OCR_Lang6.Checked = False
                frmOptions.RB_OCR_Lang7.Checked = False
                frmOptions.RB_OCR_Lang8.Checked = False
                frmOptions.RB_OCR_Lang9.Checked = True
            Case Else
                frmOptions.RB_OCR_Lang1.Checked = True
                frmOptions.RB_OCR_Lang2.Checked = False
                frmOptions.RB_OCR_Lang3.Checked = False
                frmOptions.RB_OCR_Lang4.Checked = False
                frmOptions.RB_OCR_Lang5.Checked = False
                frmOptions.RB_OCR_Lang6.Checked = False
                frmOptions.RB_OCR_Lang7.Checked = False
                frmOptions.RB_OCR_Lang8.Checked = False
                frmOptions.RB_OCR_Lang9.Checked = False
        End Select

        ' Without a valid licence the OCR choices are shown but disabled, and the write-back
        ' further down is skipped as well.
        If VerifyULic() = False Then
            frmOptions.RB_OCR_Lang1.Enabled = False
            frmOptions.RB_OCR_Lang2.Enabled = False
            frmOptions.RB_OCR_Lang3.Enabled = False
            frmOptions.RB_OCR_Lang4.Enabled = False
            frmOptions.RB_OCR_Lang5.Enabled = False
            frmOptions.RB_OCR_Lang6.Enabled = False
            frmOptions.RB_OCR_Lang7.Enabled = False
            frmOptions.RB_OCR_Lang8.Enabled = False
            frmOptions.RB_OCR_Lang9.Enabled = False
        End If

        ' The dirty flag is cleared just before the dialog opens, so only a fast-mode change made
        ' inside the dialog sends a SetSpecialFeatures call afterwards.
        frmOptions.m_bFastModeDirty = False

        frmOptions.ShowDialog(Me)

        ' Timeout and sensibility are applied only on OK. The timeout goes both to the registry
        ' and to m_iPageTimeoutCount, while the sensibility goes only to the camera control.
        If frmOptions.m_TrackbarData.bOK Then
            m_clsRegistry.WriteStrValue("", "PageTimeoutCount", CStr(frmOptions.m_TrackbarData.iCurrentValue1), False)
            m_iPageTimeoutCount = frmOptions.m_TrackbarData.iCurrentValue1

            CamControl1.SetAutoDetectionSensibility(frmOptions.m_TrackbarData.iCurrentValue2)
        End If

        ' Fast mode is applied whenever the dialog marked it dirty, whether or not OK was pressed.
        ' Feature 10 is set to 1 or 0.
        If frmOptions.m_bFastModeDirty Then
            If frmOptions.m_bFastMode Then
                CamControl1.SetSpecialFeatures(10, 1)
            Else
                CamControl1.SetSpecialFeatures(10, 0)
            End If
        End If

        ' Each checked button writes its code in sequence, so if more than one were checked, the
        ' last one here would be stored. This step does not depend on bOK.
        If VerifyULic() Then
            If frmOptions.RB_OCR_Lang1.Checked = True Then
                oRegistry.WriteStrValue("Software\Telratro\sceye5\velrivel", "OCRLanguage", "en", True)
            End If

            If frmOptions.RB_OCR_Lang2.Checked = True Then
                oRegistry.WriteStrValue("Software\Telratro\sceye5\velrivel", "OCRLanguage", "de", True)
            End If

            If frmOptions.RB_OCR_Lang3.Checked = True Then
                oRegistry.WriteStrValue("Software\Telratro\sceye5\velrivel", "OCRLanguage", "fr", True)
            End If

            If frmOptions.RB_OCR_Lang4.Checked = True Then
                oRegistry.WriteStrValue("Software\Telratro\sceye5\velrivel", "OCRLanguage", "es", True)
            End If

            If frmOptions.RB_OCR_Lang5.Checked = True Then
                oRegistry.WriteStrValue("Software\Telratro\sceye5\velrivel", "OCRLanguage", "it", True)
            End If

            If frmOptions.RB_OCR_Lang6.Checked = True Then
                oRegistry.WriteStrValue("Software\Telratro\sceye5\velrivel", "OCRLanguage", "tr", True)
            End If

            If frmOptions.RB_OCR_Lang7.Checked = True Then
                oRegistry.WriteStrValue("Software\Telratro\sceye5\velrivel", "OCRLanguage", "ru", True)
            End If

            If frmOptions.RB_OCR_Lang8.Checked = True Then
                oRegistry.WriteStrValue("Software\Telratro\sceye5\velrivel", "OCRLanguage", "nl", True)
            End If

            If frmOptions.RB_OCR_Lang9.Checked = True Then
                oRegistry.WriteStrValue("Software\Telratro\sceye5\velrivel", "OCRLanguage", "pl", True)
            End If
        End If

        ' After the dialog is torn down, the main form is brought back to the front.
        frmOptions.Hide()
        frmOptions.Close()
        frmOptions.Dispose()
        frmOptions = Nothing

        Me.BringToFront()

    End Sub

    ''' <summary>
    ''' Wired to RB_Help.Click despite its name, and only delegates to ShowHelp.
    ''' </summary>
    Private Sub RB_Tutorial_Click(sender As Object, e As EventArgs) Handles RB_Help.Click


        ShowHelp()


    End Sub



    Private Sub FileThumb_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles FileThumb.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Passes the numeric serial to SetProgData with 101 when the serial string starts with SC_51X,
    ''' SC_52X or SC_53X, and with 100 otherwise. For example, "SC_52X…" gives 101. A null or blank
    ''' serial, or a missing language object, skips the call, and any exception is swallowed.
    ''' </summary>
    Private Sub SetProgData_DBService()
        Try
            Dim strSerialNumber As String = CamControl1.GetSerialNumberString
            If strSerialNumber IsNot Nothing Then
                If strSerialNumber.Trim.Length > 0 Then
                    If m_clsLanguage IsNot Nothing Then
                        If strSerialNumber.StartsWith("SC_51X") Or strSerialNumber.StartsWith("SC_52X") Or strSerialNumber.StartsWith("SC_53X") Then
                            m_clsLanguage.SetProgData(CamControl1.GetSerialNum(), 101)
                        Else
                            m_clsLanguage.SetProgData(CamControl1.GetSerialNum(), 100)
                        End If

                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Function CheckFirstStart(ByVal bSetVersion As Boolean) As Boolean

        Dim bFirstStart As Boolean = False

        Dim subKeyPath As String = "Software\Telratro\Sceye5\velrivel"
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim strCurrentVersion As String

        'Open OpenSubKey 
        regKey = Registry.CurrentUser.OpenSubKey(subKeyPath, True)

        If Not regKey Is Nothing Then

            ' A missing value comes back as the empty string default, which is treated the same as
            ' a blank stored version.
            strCurrentVersion = regKey.GetValue("CurrentVersion", "")

            If strCurrentVersion.Trim.Length = 0 Then
                bFirstStart = True
                If bSetVersion Then
                    regKey.SetValue("CurrentVersion", My.Application.Info.Version.ToString, Microsoft.Win32.RegistryValueKind.String)
                End If
            Else
                If strCurrentVersion <> My.Application.Info.Version.ToString Then
                    bFirstStart = True
                    If bSetVersion Then
                        regKey.SetValue("CurrentVersion", My.Application.Info.Version.ToString, Microsoft.Win32.RegistryValueKind.String)
                    End If
                End If
            End If

            regKey.Close()

        Else


            ' When the key does not exist yet, it is created and reopened with write access. The
            ' new key holds no version, so this path always reports a first start.
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey(subKeyPath)
            regKey = Registry.CurrentUser.OpenSubKey(subKeyPath, True)


            If Not regKey Is Nothing Then
                Dim strCurrentVersion2 As String = regKey.GetValue("CurrentVersion", "")
                If strCurrentVersion2.Trim.Length = 0 Then
                    bFirstStart = True
                    If bSetVersion Then
                        regKey.SetValue("CurrentVersion", My.Application.Info.Version.ToString, Microsoft.Win32.RegistryValueKind.String)
                    End If
                Else
                    If strCurrentVersion2 <> My.Application.Info.Version.ToString Then
                        bFirstStart = True
                        If bSetVersion Then
                            regKey.SetValue("CurrentVersion", My.Application.Info.Version.ToString, Microsoft.Win32.RegistryValueKind.String)
                        End If
                    End If
                End If
                regKey.Close()

            End If

        End If


        If Not regKey Is Nothing Then
            regKey.Close()
            regKey = Nothing
        End If

        Return bFirstStart

    End Function


#Region "ThemeManager"

    ''' <summary>
    ''' Replaces any loaded themes with two XML theme files from the application folder, then
    ''' assigns the ribbon bar the theme name and class those files are expected to provide.
    ''' </summary>
    Private Sub InitTheme()
        ' load theme

        RadThemeManager1.LoadedThemes.Clear()
        Dim TS As ThemeSource = New ThemeSource()
        TS.StorageType = ThemeStorageType.File
        TS.ThemeLocation = My.Application.Info.DirectoryPath & "\sceye4th_theme_Telerik_WinControls_UI_RadRibbonBar.xml"
        RadThemeManager1.LoadedThemes.Add(TS)
        TS = Nothing

        TS = New ThemeSource()
        TS.StorageType = ThemeStorageType.File
        TS.ThemeLocation = My.Application.Info.DirectoryPath & "\sceye4th_theme_Repository.xml"
        RadThemeManager1.LoadedThemes.Add(TS)
        TS = Nothing


        RadRibbonBar1.ThemeClassName = "Telerik.WinControls.UI.RadRibbonBar"
        RadRibbonBar1.ThemeName = "sceye4th_theme"
    End Sub

#End Region

    ''' <summary>
    ''' The panel's replay request goes straight to DoPlayFlashAgain, with no timer delay.
    ''' </summary>
    Private Sub m_IntroHelp_FlashPlayAgain() Handles m_IntroHelp.FlashPlayAgain
        DoPlayFlashAgain()
    End Sub

    Private Sub m_IntroHelp_FlashStopped() Handles m_IntroHelp.FlashStopped

        Dim oExpURLs As New ExplorerURLs("", "", "")
        If File.Exists(My.Application.Info.DirectoryPath & "\intro\urls.xml") Then
            oExpURLs.Load(My.Application.Info.DirectoryPath & "\intro\urls.xml")
        End If

        m_IntroHelp.LinkLabel_Skip.Visible = False
        m_IntroHelp.Navigate(oExpURLs.FirstStartURL, "", True)
    End Sub

    Private Sub m_IntroHelp_Navigated(strURL As String) Handles m_IntroHelp.Navigated
    End Sub


    ''' <summary>
    ''' Fills the by-reference string the panel asks for with the query fragment built by
    ''' GetAdditionalURLInfos.
    ''' </summary>
    Private Sub m_IntroHelp_QueryAdditionalURLInfos(ByRef strRetVal As String, bFirstStart As Boolean) Handles m_IntroHelp.QueryAdditionalURLInfos
        strRetVal = GetAdditionalURLInfos(bFirstStart)
    End Sub

    ''' <summary>
    ''' Watches navigation for two markers. "abort=1" cancels the navigation and toggles the panel's
    ''' visibility. "showvideoagain=1" cancels it and schedules a replay one second later. Any other
    ''' URL is allowed through unchanged.
    ''' </summary>
    Private Sub m_IntroHelp_QueryNavigate(ByRef bCancel As Boolean, strURL As String) Handles m_IntroHelp.QueryNavigate
        If strURL.Contains("abort=1") Then
            bCancel = True

            ' The anchor point is the centre of the help button. Halves are converted with CType,
            ' which rounds to even, so a width of 61 gives 30.5 and then 30.
            Dim pClicked As System.Drawing.Point = RB_Help.ControlBoundingRectangle.Location + New System.Drawing.Point(CType(RB_Help.ControlBoundingRectangle.Width / 2.0, Integer), CType(RB_Help.ControlBoundingRectangle.Height / 2.0, Integer))

            Dim rectControl As System.Drawing.Rectangle
            ' The target area is the table layout panel inset by 3 px on the left and 2 px at the
            ' top, and made 6 px narrower and 2 px shorter. A panel at (10,50) sized 800×600 gives
            ' (13,52) sized 794×598.
            rectControl.Location = TableLayoutPanel1.Location + New System.Drawing.Size(3, 2)
            rectControl.Size = TableLayoutPanel1.ClientRectangle.Size - New System.Drawing.Size(6, 2)

            m_IntroHelp.m_bOpened = True
            m_IntroHelp.ToggleVisibility(pClicked, rectControl, True)
        ElseIf strURL.Contains("showvideoagain=1") Then
            bCancel = True


            ' Any earlier timer is stopped and disposed first, so only one replay is ever pending.
            ' Because the field is declared WithEvents, assigning the new Timer connects it to the
            ' Tick handler below.
            If m_tmrFlashPlayAgain IsNot Nothing Then
                Try
                    m_tmrFlashPlayAgain.Enabled = False
                    m_tmrFlashPlayAgain.Dispose()
                Catch ex As Exception

                End Try
            End If
            m_tmrFlashPlayAgain = New System.Windows.Forms.Timer
            m_tmrFlashPlayAgain.Interval = 1000
            m_tmrFlashPlayAgain.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The timer disables itself on the first tick, so each request triggers exactly one replay.
    ''' </summary>
    Private Sub m_tmrFlashPlayAgain_Tick(sender As Object, e As EventArgs) Handles m_tmrFlashPlayAgain.Tick
        m_tmrFlashPlayAgain.Enabled = False
        DoPlayFlashAgain()
    End Sub

    ''' <summary>
    ''' Stops the current playback with m_bFireFlashEvent cleared, waits about 700 ms in seven 100
    ''' ms steps while pumping messages, then starts welcome.SWF from the intro folder. The UI
    ''' thread is blocked during each sleep, and DoEvents may run other pending handlers in between
    ''' the sleeps.
    ''' </summary>
    Private Sub DoPlayFlashAgain()
        m_IntroHelp.m_bFireFlashEvent = False
        m_IntroHelp.VStop()

        m_IntroHelp.m_bFireFlashEvent = False


        Thread.Sleep(100)
        Application.DoEvents()

        Thread.Sleep(100)
        Application.DoEvents()

        Thread.Sleep(100)
        Application.DoEvents()

        Thread.Sleep(100)
        Application.DoEvents()

        Thread.Sleep(100)
        Application.DoEvents()

        Thread.Sleep(100)
        Application.DoEvents()

        Thread.Sleep(100)
        Application.DoEvents()

        m_IntroHelp.VPlay(My.Application.Info.DirectoryPath & "\intro\welcome.SWF")
    End Sub


    ''' <summary>
    ''' While the intro panel is visible the form's buttons are disabled, and they are re-enabled
    ''' when it hides.
    ''' </summary>
    Private Sub m_IntroHelp_VisibilityChanged(bVisible As Boolean) Handles m_IntroHelp.VisibilityChanged
        Dim bEnabled As Boolean = Not bVisible
        ToggleButtons(bEnabled)

    End Sub

    Private Function GetAdditionalURLInfos(bFirstStart As Boolean) As String
        Dim sb As New StringBuilder

        With sb
            .Append("&app=")
            .Append("Autoscan")

            .Append("&lang=")
            .Append(m_clsLanguage.GetCurrentLanguageName())

            .Append("&sversion=")
            .Append(My.Application.Info.Version.ToString().Replace(".", ""))

            If bFirstStart Then
                .Append("&firststart=1")
            Else
                .Append("&firststart=0")
            End If

            .Append("&snr=")
            .Append(GetLastConnectedSerialnumber())

        End With

        Return sb.ToString()

    End Function

    ''' <summary>
    ''' Opens the key read-only. The result is "0" when the LastConnected value is missing and an
    ''' empty string when the key itself is absent, trimmed in either case.
    ''' </summary>
    Private Function GetLastConnectedSerialnumber() As String
        Dim subKeyPath As String = "Software\Telratro\Sceye5\Sceye_Service"
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim strLastConnected As String = ""

        regKey = Registry.CurrentUser.OpenSubKey(subKeyPath, False)

        If Not regKey Is Nothing Then
            strLastConnected = CType(regKey.GetValue("LastConnected", "0"), String)

            strLastConnected = strLastConnected.Trim()

            regKey.Close()

        End If

        Return strLastConnected


    End Function

    Private Sub m_IntroHelp_WaitCursor(bHourglass As Boolean) Handles m_IntroHelp.WaitCursor
        If bHourglass Then
            Me.Cursor = Cursors.WaitCursor
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub


    ''' <summary>
    ''' Turning auto-capture on sets detection mode 2, stores "1" and enables the multi-page button.
    ''' Turning it off sets mode 1, stores "0", and disables the multi-page button and forces it
    ''' off, so the multi-page assistant can only be on while auto-capture is on.
    ''' </summary>
    Private Sub RTButton_Autocapture_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles RTButton_Autocapture.ToggleStateChanged
        If RTButton_Autocapture.ToggleState = Enumerations.ToggleState.[On] Then
            CamControl1.SetAutoDetection(2)
            m_clsRegistry.WriteStrValue("", "AutomaticCapture", "1", False)
            RTButton_MultiPageAssistent.Enabled = True
        Else
            CamControl1.SetAutoDetection(1)
            m_clsRegistry.WriteStrValue("", "AutomaticCapture", "0", False)
            RTButton_MultiPageAssistent.Enabled = False
            RTButton_MultiPageAssistent.ToggleState = Enumerations.ToggleState.[Off]
        End If
    End Sub


    ''' <summary>
    ''' Both the On and Off states refresh the profile list and clear its selection, differing only
    ''' in whether the combo box is enabled. Any other toggle state leaves the combo box untouched.
    ''' </summary>
    Private Sub RTButton_AutoExport_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles RTButton_AutoExport.ToggleStateChanged
        If RTButton_AutoExport.ToggleState = Enumerations.ToggleState.[On] Then
            RCombo_AutoExportProfile.Enabled = True
            RefreshAutoExportComboBox()
            RCombo_AutoExportProfile.SelectedIndex = -1
        ElseIf RTButton_AutoExport.ToggleState = Enumerations.ToggleState.[Off] Then
            RCombo_AutoExportProfile.Enabled = False
            RefreshAutoExportComboBox()
            RCombo_AutoExportProfile.SelectedIndex = -1
        End If
    End Sub


End Class

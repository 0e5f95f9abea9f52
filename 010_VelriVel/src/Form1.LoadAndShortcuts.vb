' Handles the main form's startup, shutdown and keyboard shortcuts. Settings are read from the
' registry into form fields. The load handler then builds the hidden intro/help control, the
' background worker and progress timer, the camera state and the TIFF/JPEG encoder settings, and
' finally refreshes both thumbnail views. Shortcut keys drive camera actions (contrast,
' brightness, light, laser, colour mode, resolution) and document actions (rename, delete, merge,
' transfer, mail), and most setting changes are written back through m_clsRegistry so the next
' start reads them. m_bLockEvents and m_bLockSnapshot are raised around dialogs so that a
' keystroke cannot start a snapshot while a dialog is open.
Imports Atalasoft.Imaging.Codec
Imports System.IO
Imports System.Threading
Imports System.ComponentModel

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region " Speicherort für Oberfläche validieren "

    ''' <summary>
    ''' Copies the numbered "Speicherziele" values "0", "1", "2" and so on from the older key into
    ''' m_clsRegistry. Copying stops at the first index whose value is empty or only whitespace, so
    ''' a gap ends the transfer: with values at 0 and 1 and none at 2, exactly two entries are
    ''' copied.
    ''' </summary>
    Private Sub TransferRegValue_Speicherziele()
        'Liest Registry-Einträge aus einer falschen Key und transferiert die Einträge in die richtige Key

        Dim clsTmpRegistry As New ClsRegistry("Software\Telratro\sceye4\velrivel")

        ' The index is both the loop counter and the value name, converted with CStr.
        Dim i As Integer = 0
        Dim strWert As String = clsTmpRegistry.GetStrValue("Speicherziele", CStr(i), "", False)

        ' Trim means a value made only of blanks counts as the end of the list, the same as a
        ' missing one.
        Do While strWert.Trim.Length > 0
            ' Writes through the form's m_clsRegistry, so this sub must run only after
            ' ReadRegistryAndInitValues has created that object.
            m_clsRegistry.WriteStrValue("Speicherziele", CStr(i), strWert, False)
            i += 1
            strWert = clsTmpRegistry.GetStrValue("Speicherziele", CStr(i), "", False)
        Loop

        clsTmpRegistry = Nothing
    End Sub


    ''' <summary>
    ''' Creates a fresh registry accessor for the newer key and loads sound, file name, target
    ''' folder, A4, resolution, viewer and contrast settings into fields and toggle buttons. Each
    ''' value has a default and is checked against its allowed set, so a bad stored value leaves the
    ''' field unchanged.
    ''' </summary>
    Private Sub ReadRegistryAndInitValues()

        'Korrektur: Falls die neueren Einträge fehlen, dann aus älterer Version übernehmen.
        If m_clsRegistry IsNot Nothing Then
            m_clsRegistry = Nothing
        End If
        ' Every later read and write in this form goes through this key, including the transfer on
        ' the next lines.
        m_clsRegistry = New ClsRegistry("Software\Telratro\sceye5\velrivel")

        ' "-1" is not a valid Sound value, so getting it back means the newer key has no Sound
        ' entry yet; only in that case are the old storage targets copied over.
        If m_clsRegistry.GetStrValue("", "Sound", "-1", False) = "-1" Then
            TransferRegValue_Speicherziele()
        End If

        m_strUserLic = m_clsRegistry.GetStrValue("", "UserLic", "", False)
        m_Sound = m_clsRegistry.GetStrValue("", "Sound", "1", False)
        If m_Sound = "1" Then
            RTButton_Sound.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
        Else
            RTButton_Sound.ToggleState = Telerik.WinControls.Enumerations.ToggleState.Off
        End If

        ' In auto-feed mode a fixed file name replaces the stored "MandantenName", so the stored
        ' name is not read at all.
        If m_bAutoFeedGUI Then
            m_strDateiName = "Twain #000#"
        Else
            m_strDateiName = m_clsRegistry.GetStrValue("", "MandantenName", "Name", False)
        End If

        m_strLastTargetFolder = m_clsRegistry.GetStrValue("", "LastTargetFolder", "c:\", False)

        ' Only the exact string "1" turns A4 on; any other stored text, including an empty one,
        ' gives 0.
        Dim strA4 As String = m_clsRegistry.GetStrValue("", "AlwaysA4", "0", False)
        If strA4 = "1" Then
            m_AlwaysA4Format = 1
        Else
            m_AlwaysA4Format = 0
        End If


        ' Only 100, 200, 300 or 400 are accepted, the same four values that the Ctrl+1 to Ctrl+4
        ' shortcuts write. Any other text leaves m_iSaveDPI at the value it already had.
        Dim strRes As String = m_clsRegistry.GetStrValue("", "Resolution", "300", False)
        If strRes = "100" Or strRes = "200" Or strRes = "300" Or strRes = "400" Then
            m_iSaveDPI = CInt(CLng(strRes))
        End If

        ' Values other than "0" or "1" are ignored, so both m_bUseSceyeViewer and the toggle
        ' button keep their previous state.
        Dim strUseSceyeViewer As String = m_clsRegistry.GetStrValue("", "UseSceyeViewer", "1", False)
        If strUseSceyeViewer = "0" Or strUseSceyeViewer = "1" Then
            If strUseSceyeViewer = "0" Then
                m_bUseSceyeViewer = False
                RTButton_UseLandatorViewer.ToggleState = Telerik.WinControls.Enumerations.ToggleState.Off
            Else
                m_bUseSceyeViewer = True
                RTButton_UseLandatorViewer.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
            End If
        End If

        Dim strContrast As String = m_clsRegistry.GetStrValue("", "Contrast", "20", False)
        ' IsNumeric guards the CInt. A stored "20" gives 20, while "150" passes IsNumeric but
        ' fails the 0 to 100 check, so neither the camera nor m_iContrast is changed.
        If IsNumeric(strContrast) Then
            Dim iContrast As Integer = CInt(strContrast)
            If iContrast >= 0 And iContrast <= 100 Then
                Me.CamControl1.SetContrast(iContrast)
                m_iContrast = iContrast
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shutdown order: stop the timers, raise the worker stop flag, drop the encoders, close the
    ''' preview, release the camera, record the abort flag and release the intro control. Each
    ''' release that can throw is wrapped so that a failure does not stop the later steps.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If m_tmrTWAINKeepAlive IsNot Nothing Then
            m_tmrTWAINKeepAlive.Enabled = False
            m_tmrTWAINKeepAlive = Nothing
        End If

        ' The progress timer is turned off before the stop flag is raised, so it does not keep
        ' ticking while the worker winds down.
        m_ProgressTimer.Enabled = False
        m_bStopBackgroundWorker = True
        ' Blocks the UI thread for one second after the stop flag is set, before anything the
        ' worker might use is released.
        Thread.Sleep(1000)

        ' The encoder objects configured in Form1_Load are dropped here; nothing in this file
        ' touches them after this point.
        mytf_jpg = Nothing
        mytf_tif = Nothing

        Try
            If m_FrmPreviewCloseTimer IsNot Nothing Then
                m_FrmPreviewCloseTimer.Enabled = False
                m_FrmPreviewCloseTimer.Dispose()
                m_FrmPreviewCloseTimer = Nothing
            End If

        Catch ex As Exception

        End Try

        Try
            If m_frmPreview IsNot Nothing Then
                m_frmPreview.Close()
                m_frmPreview.Dispose()
                m_frmPreview = Nothing
            End If
        Catch ex As Exception

        End Try


        Try
            Me.CamControl1.ExitControl()

        Catch ex As Exception

        End Try

        ' "UserAbort" is set to "1" whenever the form closes for any reason other than an
        ' auto-feed transfer that closes the application.
        If Not m_bAutoFeedCloseAppWithTransfer Then
            m_clsRegistry.WriteStrValue("", "UserAbort", "1", False)
        End If
        If m_IntroHelp IsNot Nothing Then
            ' The intro control is detached from the form before ExitControl is called on it.
            m_IntroHelp.Parent = Nothing
            m_IntroHelp.ExitControl()
            m_IntroHelp = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Any key press turns off the preview. The actual shortcut handling happens on KeyUp.
    ''' </summary>
    Private Sub Form1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        DisablePreview()
    End Sub

    ''' <summary>
    ''' Renames the single selected thumbnail's file in both the persistent folder and the temp
    ''' folder, keeping the original extension. Nothing happens unless exactly one item is selected.
    ''' </summary>
    Private Sub DoRenameDocument()

        If FileThumb.SelectedItems.Count = 1 Then
            Dim bDocRenamed As Boolean = False

            Dim strOldName As String = GetFilenameOnly(FileThumb.SelectedItems(0).Text.Trim, False)
            Dim strNewFilename As String = ""
            Dim strExtension As String = GetFileExtension(FileThumb.SelectedItems(0).Text.Trim)

            Dim frmTmp As New frmRenameDialog

            With frmTmp

                .Label1.Text = m_clsLanguage.GetText("SBE_RenameDialog_Label_Text", "neuer Dateiname")
                .ButtonOK.Text = m_clsLanguage.GetText("SBE_RenameDialog_OK_Text", "OK")
                .ButtonCancel.Text = m_clsLanguage.GetText("SBE_RenameDialog_Cancel_Text", "Cancel")
                .Text = m_clsLanguage.GetText("SBE_RenameDialog_Title_Text", "Datei umbenennen")
                .TextBox_Filename.Text = strOldName
                .StartPosition = FormStartPosition.CenterParent
                .TextBox_Filename.Focus()
                .TextBox_Filename.SelectAll()
                Call .ShowDialog(Me)

                ' All of these must hold before anything is renamed: OK was pressed, the name is
                ' not empty, it has no invalid characters, and it differs from the old name. An
                ' unchanged name closes the dialog silently.
                If .m_bOK Then
                    If .TextBox_Filename.Text.Length > 0 Then
                        If FilenameIsOK(.TextBox_Filename.Text) Then
                            If Not .TextBox_Filename.Text.Equals(strOldName) Then

                                strNewFilename = .TextBox_Filename.Text & strExtension
                                ' The item's Tag holds the full persistent path. The temp copy is
                                ' found by that path's file name inside m_strTempfolder.
                                Dim strPath_Persistent As String = CStr(FileThumb.SelectedItems(0).Tag)
                                Dim strNewPath_Persistent As String = GetFolderOnly(strPath_Persistent) & "\" & strNewFilename
                                Dim strPath_Temp As String = m_strTempfolder & GetFilenameOnly(strPath_Persistent, True)
                                Dim strNewPath_Temp As String = m_strTempfolder & "\" & strNewFilename

                                ' The rename is refused if the new name already exists in either
                                ' folder. This way neither File.Move can hit an existing target
                                ' and the two copies keep matching names.
                                If Not File.Exists(strNewPath_Temp) And Not File.Exists(strNewPath_Persistent) Then

                                    ' The temp file is moved first. If that move throws, the
                                    ' persistent file is left under its old name.
                                    File.Move(strPath_Temp, strNewPath_Temp)
                                    File.Move(strPath_Persistent, strNewPath_Persistent)
                                    bDocRenamed = True

                                Else

                                    ' The locks are held only while the message box is open. Keys
                                    ' pressed to dismiss it must not start a snapshot.
                                    m_bLockEvents = True
                                    m_bLockSnapshot = True

                                    MsgBox(m_clsLanguage.GetText("SBE_RenameDialog_FileExists_Text", "Dateiname existiert bereits"), MsgBoxStyle.OkOnly, _
                                    m_clsLanguage.GetText("SBE_RenameDialog_Error_Text", "Fehler"))

                                    m_bLockEvents = False
                                    m_bLockSnapshot = False

                                End If
                            End If
                        Else
                            m_bLockEvents = True
                            m_bLockSnapshot = True

                            MsgBox(m_clsLanguage.GetText("SBE_RenameDialog_InvalidName_Text", "ungültiger Dateiname"), MsgBoxStyle.OkOnly, _
                            m_clsLanguage.GetText("SBE_RenameDialog_Error_Text", "Fehler"))

                            m_bLockEvents = False
                            m_bLockSnapshot = False
                        End If
                    End If
                End If
            End With

            ' The dialog is closed and disposed on every path, including Cancel and rejected
            ' names.
            frmTmp.Close()
            frmTmp.Dispose()
            frmTmp = Nothing

            ' Both thumbnail views are refreshed only after a successful rename, so that the new
            ' names and paths are picked up.
            If bDocRenamed Then
                DoRefresh1(False, True)
                DoRefresh2()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the whole string against Path.GetInvalidFileNameChars. A value containing a path
    ''' separator is therefore rejected too, not only a bare file name with bad characters.
    ''' </summary>
    Private Function FilenameIsOK(ByVal fileNameAndPath As String) As Boolean

        Dim strFilenameOnly As String = fileNameAndPath
        Dim c As Char
        For Each c In System.IO.Path.GetInvalidFileNameChars()
            If strFilenameOnly.Contains(c) Then
                Return False
            End If
        Next c

        Return True
    End Function

    ''' <summary>
    ''' Returns everything from the last dot onward: "scan.pdf" gives ".pdf" and "a.tar.gz" gives
    ''' ".gz". A name with no dot, or whose only dot is the first character (such as ".tif"), gives
    ''' an empty string.
    ''' </summary>
    Private Function GetFileExtension(ByVal strFilename As String) As String

        Dim strExtension As String = ""
        Dim iPosPoint As Integer

        iPosPoint = strFilename.LastIndexOf(".")

        If iPosPoint > 0 Then
            strExtension = strFilename.Substring(iPosPoint)
        End If

        Return strExtension

    End Function

    ''' <summary>
    ''' Keyboard shortcuts. Plain keys act at once. Letter and digit shortcuts act only with Ctrl
    ''' alone, except Alt+L. While the intro/help control is open, every key is ignored.
    ''' </summary>
    Private Sub Form1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        If m_IntroHelp IsNot Nothing Then
            If m_IntroHelp.m_bOpened Then
                Exit Sub
            End If
        End If

        Select Case e.KeyCode

            Case Keys.F1

                ' Online-Hilfe zeigen

                ShowHelp()


            Case Keys.F2

                'Dokument umbenennen

                m_bLockEvents = True
                ' DoRenameDocument also sets and clears these locks around its own message boxes.
                ' These outer assignments cover the rename dialog itself.
                m_bLockSnapshot = True
                DoRenameDocument()
                m_bLockEvents = False
                m_bLockSnapshot = False

            Case Keys.Delete

                ' selektierte Objekte löschen
                DeleteSelectedItems()

            ' The snapshot is started through Timer_Snapshot rather than called directly, and is
            ' skipped while a dialog holds m_bLockSnapshot. e.Handled is set even when the
            ' snapshot is skipped.
            Case Keys.Space, Keys.Enter, Keys.OemPeriod

                'Snapshot
                If Not m_bLockSnapshot Then
                    ' Handled is set even when locked, so Space or Enter is not passed on to the
                    ' focused control.
                    Timer_Snapshot.Enabled = True
                End If
                e.Handled = True

            Case Keys.F5

                'Automatic Capture
                RTButton_Autocapture.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On


            Case Keys.Escape

                'Automatic Capture
                RTButton_Autocapture.ToggleState = Telerik.WinControls.Enumerations.ToggleState.Off

            Case Keys.R

                'Refresh
                If e.Control And Not e.Shift And Not e.Alt Then
                    ' Both thumbnail views are refreshed, view 1 first.
                    RefreshThumbnailView(1)
                    RefreshThumbnailView(2)
                End If

            Case Keys.A

                'Alles markieren
                If e.Control And Not e.Shift And Not e.Alt Then
                    DoSelectAll()
                End If

            Case Keys.Add

                ' Ctrl with the keypad plus or minus changes contrast in steps of 5; without Ctrl
                ' the same keys change brightness in steps of 1.
                If e.Control And Not e.Shift And Not e.Alt Then
                    'Kontrast +5%
                    ChangeContrast(5, False)
                Else
                    'Helligkeit +1
                    ChangeBrightness(1)
                End If

            Case Keys.Subtract

                If e.Control And Not e.Shift And Not e.Alt Then
                    'Kontrast -5%
                    ChangeContrast(-5, False)
                Else
                    'Helligkeit -1
                    ChangeBrightness(-1)
                End If

            Case Keys.Multiply
                ' Ctrl+keypad * sets contrast directly to 30. Without Ctrl, 65536 is passed, which
                ' ChangeBrightness sends to SetBrightness rather than as a delta.
                If e.Control And Not e.Shift And Not e.Alt Then
                    'Kontrast Auto-Contrast
                    ChangeContrast(30, True)
                Else
                    'Auto-Brightness
                    ChangeBrightness(65536)
                End If

            Case Keys.Divide
                'Schwarzweiß/Color toggeln
                ToggleColormode()

            Case Keys.W
                If e.Control And Not e.Shift And Not e.Alt Then
                    DoWhiteCalibration()
                End If

            Case Keys.D1

                ' Ctrl+1 to Ctrl+4 set the save resolution to 100 to 400 dpi. The same value is
                ' used for auto-feed unless m_bAutoFeedResolutionSet is true, and it is stored as
                ' "Resolution" so that ReadRegistryAndInitValues accepts it on the next start.
                If e.Control And Not e.Shift And Not e.Alt Then
                    m_iSaveDPI = 100
                    If Not m_bAutoFeedResolutionSet Then
                        m_iAutoFeedDPI = 100
                    End If
                    CamControl1.SetSaveDPI(100)
                    m_clsRegistry.WriteStrValue("", "Resolution", "100", False)
                End If

            Case Keys.D2

                If e.Control And Not e.Shift And Not e.Alt Then
                    m_iSaveDPI = 200
                    If Not m_bAutoFeedResolutionSet Then
                        m_iAutoFeedDPI = 200
                    End If
                    CamControl1.SetSaveDPI(200)
                    m_clsRegistry.WriteStrValue("", "Resolution", "200", False)
                End If

            Case Keys.D3

                If e.Control And Not e.Shift And Not e.Alt Then
                    m_iSaveDPI = 300
                    If Not m_bAutoFeedResolutionSet Then
                        m_iAutoFeedDPI = 300
                    End If
                    CamControl1.SetSaveDPI(300)
                    m_clsRegistry.WriteStrValue("", "Resolution", "300", False)
                End If

            Case Keys.D4
                If e.Control And Not e.Shift And Not e.Alt Then
                    m_iSaveDPI = 400
                    If Not m_bAutoFeedResolutionSet Then
                        m_iAutoFeedDPI = 400
                    End If
                    CamControl1.SetSaveDPI(400)
                    m_clsRegistry.WriteStrValue("", "Resolution", "400", False)
                End If

            Case Keys.L

                ' Ctrl+L toggles the light and Alt+L toggles the laser. Any other combination with
                ' L does nothing.
                If e.Control And Not e.Alt And Not e.Shift Then
                    ToggleLight()
                ElseIf Not e.Control And e.Alt And Not e.Shift Then
                    ToggleLaser()
                End If

            Case Keys.Z

                If e.Control And Not e.Alt And Not e.Shift Then
                    'Zusammenfügen Thumbnailview
                    UserAction_MergePages()
                End If

            Case Keys.T

                If e.Control And Not e.Alt And Not e.Shift Then
                    'Transfer
                    DoTransferFiles()
                End If

            Case Keys.E

                If e.Control And Not e.Alt And Not e.Shift Then
                    UserAction_SendMail()
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Reads the laser state from the camera, switches it the other way and stores the new state.
    ''' Any status other than 1 is treated as off, so the laser is switched on.
    ''' </summary>
    Private Sub ToggleLaser()
        If CamControl1.GetLaserStatus() = 1 Then
            CamControl1.LaserSwitch(0)
            m_clsRegistry.WriteStrValue("", "Laser", "0", False)
        Else
            CamControl1.LaserSwitch(1)
            m_clsRegistry.WriteStrValue("", "Laser", "1", False)
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as ToggleLaser, for the LED: a status other than 1 switches it on, and
    ''' the new state is stored as "Light".
    ''' </summary>
    Private Sub ToggleLight()
        If CamControl1.GetLEDStatus() = 1 Then
            CamControl1.LEDSwitch(0)
            m_clsRegistry.WriteStrValue("", "Light", "0", False)
        Else
            CamControl1.LEDSwitch(1)
            m_clsRegistry.WriteStrValue("", "Light", "1", False)
        End If
    End Sub

    ''' <summary>
    ''' Cycles the colour mode 1 → 2 → 3 → 1. Any other current value falls through to the default
    ''' of 1, so the cycle restarts at 1.
    ''' </summary>
    Private Sub ToggleColormode()
        Dim iTmpColormode As Integer = 1
        Select Case m_iColormode
            Case 1
                iTmpColormode = 2
            Case 2
                iTmpColormode = 3
            Case 3
                iTmpColormode = 1
        End Select

        m_iColormode = iTmpColormode
        CamControl1.SetColorMode(m_iColormode)
        m_clsRegistry.WriteStrValue("", "Colormode", CStr(m_iColormode), False)

    End Sub

    ''' <summary>
    ''' Sets the contrast to iDelta (bDirectValue) or changes it by iDelta, within 0 to 100; the camera
    ''' gets it and the registry keeps it for the next start.
    ''' </summary>
    Private Sub ChangeContrast(ByVal iDelta As Integer, Optional ByVal bDirectValue As Boolean = False)

        ' Only the delta path clamps to 0 to 100; a direct value is taken as given. Examples: 98 +
        ' 5 gives 100, and 3 − 5 gives 0. A delta of 0 takes the Max branch and leaves the value
        ' unchanged.
        If bDirectValue Then
            m_iContrast = iDelta
        Else
            If iDelta > 0 Then
                m_iContrast = Math.Min(m_iContrast + iDelta, 100)
            Else
                m_iContrast = Math.Max(m_iContrast + iDelta, 0)
            End If
        End If
        CamControl1.SetContrast(m_iContrast)
        m_clsRegistry.WriteStrValue("", "Contrast", CStr(m_iContrast), False)

    End Sub

    ''' <summary>
    ''' 65536 is the one value sent to SetBrightness as an absolute setting; every other value goes
    ''' to SetBrightnessDelta as a step.
    ''' </summary>
    Private Sub ChangeBrightness(ByVal iDelta As Integer)

        If iDelta = 65536 Then
            CamControl1.SetBrightness(iDelta)
        Else

            CamControl1.SetBrightnessDelta(iDelta)

        End If

    End Sub

    ''' <summary>
    ''' Selects every item in FileThumb, one by one.
    ''' </summary>
    Private Sub DoSelectAll()
        Dim i As Integer
        For i = 0 To FileThumb.Items.Count - 1
            FileThumb.Items(i).Selected = True
        Next i
    End Sub

    ''' <summary>
    ''' Only in page snapshot mode does this abort the page timeout timer; otherwise it does
    ''' nothing.
    ''' </summary>
    Private Sub DoFinishBuffer()

        If m_bPageSnapshotMode Then
            AbortPageTimeOutTimer()
        End If

    End Sub

    Private Sub ShowHelp()

        'Help/Intro anzeigen

        Dim objRect As Rectangle
        ' The anchor point is the centre of the Help button. For a 40×30 button at (100, 10), this
        ' gives (120, 25).
        Dim ptLocation As Point = RB_Help.ControlBoundingRectangle.Location + New Size(CInt(RB_Help.ControlBoundingRectangle.Width / 2), CInt(RB_Help.ControlBoundingRectangle.Height / 2))
        m_IntroHelp.BringToFront()
        m_IntroHelp.Visible = True
        ' The target area is the split container inset 3 px left and 2 px top, and 6 px narrower
        ' and 2 px shorter overall. An 800×600 client area gives 794×598.
        objRect.Location = SplitContainer1.Location + New Size(3, 2)
        objRect.Size = SplitContainer1.ClientRectangle.Size - New Size(6, 2)

        Dim objURL As ExplorerURLs = New ExplorerURLs("", "", "")
        If File.Exists(My.Application.Info.DirectoryPath & "\intro\urls.xml") Then
            objURL.Load(My.Application.Info.DirectoryPath & "\intro\urls.xml")
        End If

        m_IntroHelp.SetLinkLabel_Skip("skip intro", objURL.FirstStartURL, "")
        m_IntroHelp.SetLinkLabel_PlayAgain("show video again.", "again", "")
        m_IntroHelp.ToggleVisibility(ptLocation, objRect, True)

        ' ToggleVisibility may leave the control closed. The skip link is hidden and the help page
        ' loaded only when m_bOpened is true afterwards.
        If m_IntroHelp.m_bOpened Then
            m_IntroHelp.LinkLabel_Skip.Visible = False
            m_IntroHelp.Navigate(objURL.HelpURL, "", True)
        End If

    End Sub


    ''' <summary>
    ''' Enables or disables the ribbon commands together. Scan is enabled only when the camera
    ''' connection status is 3 and bEnabled is true. Auto-export, the multipage assistant and the
    ''' profile combo follow bEnabled only while the toggle they depend on is on.
    ''' </summary>
    Private Sub ToggleButtons(ByVal bEnabled As Boolean)
        Dim iConnectionStatus As Integer = CamControl1.GetConnectionStatus()

        If iConnectionStatus = 3 And bEnabled Then
            RButton_Scan.Enabled = True
            RTButton_Autocapture.Enabled = True
        Else
            RButton_Scan.Enabled = False
        End If
        ' This assignment comes after the If, so RTButton_Autocapture always follows bEnabled in
        ' the end, whatever the branch above set.
        RTButton_Autocapture.Enabled = bEnabled
        If RTButton_MultiPageAssistent.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On Then
            RTButton_AutoExport.Enabled = bEnabled
        End If
        If RTButton_Autocapture.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On Then
            RTButton_MultiPageAssistent.Enabled = bEnabled
        End If
        If RTButton_AutoExport.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On Then
            RCombo_AutoExportProfile.Enabled = bEnabled
        End If

        RButton_Dateiname.Enabled = bEnabled
        RButton_View.Enabled = bEnabled
        RButton_MergePages.Enabled = bEnabled
        RButton_DeletePages.Enabled = bEnabled
        RButton_MoveFiles.Enabled = bEnabled
        RButton_Email.Enabled = bEnabled

        RadRibbonBarCommandTab1.Enabled = bEnabled
        RadRibbonBarCommandTab2.Enabled = bEnabled


        ' The licence button keeps its enabled state while its caption shows the registered text.
        If Not RButton_Licence.Text = m_clsLanguage.GetText("SBE_Button_Licence_registered_text", "") Then
            RButton_Licence.Enabled = bEnabled
        End If
        RButton_Twain.Enabled = bEnabled
    End Sub

    ''' <summary>
    ''' Startup sequence. It creates the intro control, starts the worker and progress timer, either
    ''' shows the first-start intro or not, scales fonts to the screen DPI, resets the auto-export
    ''' controls, and initialises the camera and licence. It then recreates the page temp folder,
    ''' configures the TIFF/JPEG encoders and refreshes both thumbnail views only after
    ''' m_bInitialized is true.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strTmp As String


        ' Any earlier intro control is disposed before a new one is built, so repeated loads do
        ' not leave two controls parented to the form.
        If m_IntroHelp IsNot Nothing Then
            m_IntroHelp.Dispose()
            m_IntroHelp = Nothing
        End If

        InitTempFolder()

        Dim objURL As ExplorerURLs = New ExplorerURLs("", "", "")
        If File.Exists(My.Application.Info.DirectoryPath & "\intro\urls.xml") Then
            objURL.Load(My.Application.Info.DirectoryPath & "\intro\urls.xml")
        End If

        ' The control starts hidden at 10×10; ShowHelp or the first-start branch below sizes it
        ' and makes it visible.
        m_IntroHelp = New ctrlIntroHelp("Autoscan", m_clsLanguage.GetCurrentLanguageName, objURL.FirstStartURL, objURL.SecondaryURL, objURL.HelpURL)
        m_IntroHelp.Width = 10
        m_IntroHelp.Height = 10
        m_IntroHelp.Visible = False
        m_IntroHelp.Parent = Me

        ' The worker is created with its stop flag cleared and cancellation enabled before
        ' RunWorkerAsync. FormClosing relies on m_bStopBackgroundWorker to stop it.
        m_BackgroundWorker = New BackgroundWorker
        m_bStopBackgroundWorker = False
        m_BackgroundWorker.WorkerSupportsCancellation = True
        m_ProgressTimer = New System.Windows.Forms.Timer
        m_ProgressTimer.Interval = 100
        m_ProgressTimer.Enabled = True

        SetupFrmExportProgressbarList(True)

        m_BackgroundWorker.RunWorkerAsync()

        ' Leftover "*.target" files in the OCR temp folder cause SetOCRStartMarker to be called.
        If Directory.GetFiles(m_strTempFolder_OCR, "*.target").Length > 0 Then
            SetOCRStartMarker()
        End If

        'Initwerte auf den Buttons setzen
        RTButton_Autocapture.Enabled = True
        RTButton_Autocapture.ToggleState = Telerik.WinControls.Enumerations.ToggleState.Off

        RTButton_MultiPageAssistent.Enabled = False
        If m_clsRegistry.GetStrValue("", "AutomaticCapture", "0", False) = "1" Then
            RTButton_Autocapture.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
        Else
            RTButton_Autocapture.ToggleState = Telerik.WinControls.Enumerations.ToggleState.Off
        End If

        '**********
        'Firststart-Check
        'Prüft, ob das Intro gezeigt werden soll und startet es ggf.

        If CheckFirstStart(True) Then

            ' On first start the ribbon commands are disabled and the intro fills the split
            ' container with the first-start URL; the play-again link is shown and the skip link
            ' hidden.
            ToggleButtons(False)
            m_IntroHelp.m_bFirstStart = True
            m_IntroHelp.Location = SplitContainer1.Location
            m_IntroHelp.Size = SplitContainer1.ClientRectangle.Size
            m_IntroHelp.BringToFront()
            m_IntroHelp.SetLinkLabel_Skip("skip intro", objURL.FirstStartURL, "")
            m_IntroHelp.SetLinkLabel_PlayAgain("show video again.", "again", "")
            m_IntroHelp.LinkLabel_PlayAgain.Visible = True
            m_IntroHelp.LinkLabel_Skip.Visible = False
            m_IntroHelp.Visible = True
            m_IntroHelp.m_bOpened = True
            m_IntroHelp.Navigate(objURL.FirstStartURL, "", True)

        Else

            m_IntroHelp.m_bFirstStart = False

        End If
        InitTheme()
        '**************

        Dim iDPIX As Integer = 0
        Dim iDPIY As Integer = 0
        ' Both axes must exceed a threshold for the smaller font. For example, 150×150 dpi gives
        ' size 5 and a toolbar height of 30. Exactly 120×120 is not above 120, so it falls to the
        ' next branch: size 7 and height 24. If the call fails, the font is left unchanged.
        If Win32Api.GetScreenResolution(iDPIX, iDPIY) Then

            If iDPIX > 144 And iDPIY > 144 Then

                Me.Font = New Font("Microsoft Sans Serif", 5)
                RadRibbonBar1.Font = Me.Font
                RadRibbonBar1.QuickAccessToolBarHeight = 30

            ElseIf iDPIX > 120 And iDPIY > 120 Then

                Me.Font = New Font("Microsoft Sans Serif", 6)
                RadRibbonBar1.Font = Me.Font
                RadRibbonBar1.QuickAccessToolBarHeight = 27

            ElseIf iDPIX > 96 And iDPIY > 96 Then

                Me.Font = New Font("Microsoft Sans Serif", 7)
                RadRibbonBar1.Font = Me.Font
                RadRibbonBar1.QuickAccessToolBarHeight = 24

            ElseIf iDPIX > 75 And iDPIY > 75 Then

                Me.Font = New Font("Microsoft Sans Serif", 8)
                RadRibbonBar1.Font = Me.Font
                RadRibbonBar1.QuickAccessToolBarHeight = 20

            Else

                Me.Font = New Font("Microsoft Sans Serif", 9)
                RadRibbonBar1.Font = Me.Font
                RadRibbonBar1.QuickAccessToolBarHeight = 20

            End If

        End If

        ' m_bInitialized stays false while controls are being set up below, and is set to true
        ' only just before the first thumbnail refresh.
        m_bInitialized = False


        RadRibbonBar1.EnableKeyMap = False
        RadRibbonBarCommandTab1.IsSelected = True

        With FileThumb
            .ThumbnailSize = New Size(200, 200)
            .VerticalScroll.Visible = True
        End With


        RButton_Dateiname.Text = m_strDateiName

        ' The stored 0 or 1 from ReadRegistryAndInitValues is cast straight to the toggle state
        ' enum.
        RTButton_AlwaysA4.ToggleState = CType(CInt(m_AlwaysA4Format), Telerik.WinControls.Enumerations.ToggleState)

        TableLayoutPanel1.BackColor = Color.FromKnownColor(KnownColor.Control)
        CamControl1.SetAppName("VelriVel")

        'Autoexport
        RTButton_AutoExport.ToggleState = Telerik.WinControls.Enumerations.ToggleState.Off
        RCombo_AutoExportProfile.Text = ""
        RCombo_AutoExportProfile.SelectedIndex = -1
        RCombo_AutoExportProfile.Enabled = False
        RTButton_Autocapture.Enabled = False
        RTButton_AutoExport.Enabled = False

        InitCam()
        RefreshAutoExportComboBox()
        m_iComboBoxPrevIndex = -1

        If m_clsRegistry.GetStrValue("", "BarCodePage", "0", False) = "1" Then
            RTButton_InsertBarcodeSeparatorPage.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
            m_bAutoFeedInsertBarCodePage = True
        Else
            RTButton_InsertBarcodeSeparatorPage.ToggleState = Telerik.WinControls.Enumerations.ToggleState.Off
            m_bAutoFeedInsertBarCodePage = False
        End If

        CamControl1.SetSpecialFeatures(1, m_AlwaysA4Format)
        ' Connection status 3 is the same value ToggleButtons checks for enabling Scan.
        Dim lStatus As Long = CamControl1.GetConnectionStatus()
        If lStatus = 3 Then
            SetButtonsActive(True)
        Else
            SetButtonsActive(False)
        End If

        'Licence
        If m_strUserLic <> "" Then
            ' A licence is registered only when one is stored. The camera's result is passed to
            ' HandleUserRegistration.
            lStatus = CamControl1.RegisterUserLicence(m_strUserLic)
            HandleUserRegistration(lStatus)
        End If

        'Tempfolder löschen und neu anlegen
        Try
            ' The page temp folder is deleted recursively; errors such as a missing folder are
            ' swallowed. InitTempFolder then recreates the folders, so every start begins with an
            ' empty page folder.
            Directory.Delete(m_strPageTempFolder, True)
        Catch ex As Exception

        End Try

        InitTempFolder()


        'Bilder in Thumbnailviews laden und Oberfläche initialisieren

        m_FirstTime = True
        SetMaxFormSize()

        If m_clsRegistry.GetStrValue("", "Preview", "1", False) = "1" Then
            RTButton_Preview.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
        Else
            RTButton_Preview.ToggleState = Telerik.WinControls.Enumerations.ToggleState.Off
        End If

        ' The encoders must already exist here; FormClosing sets both to Nothing. Both overwrite
        ' rather than append and use a strip size of 32, and the JPEG one uses quality 80.
        mytf_tif.Compression = CType(6, TiffCompression)
        mytf_tif.Append = False
        mytf_tif.StripSize = 32

        mytf_jpg.Compression = CType(3, TiffCompression)
        mytf_jpg.JpegQuality = 80
        mytf_jpg.Append = False
        mytf_jpg.StripSize = 32

        m_bInitialized = True

        ' The thumbnail views are refreshed only now, after m_bInitialized is true and the temp
        ' folders exist again.
        DoRefresh1(False, True)
        DoRefresh2()


        RadRibbonBarCommandTab1.IsSelected = True

        strTmp = m_clsRegistry.GetStrValue("", "PageTimeoutCount", "20", False)

        ' A non-numeric "PageTimeoutCount" makes CInt throw, and the value falls back to 20.
        Try
            m_iPageTimeoutCount = CInt(strTmp)
        Catch ex As Exception
            m_iPageTimeoutCount = 20
        End Try

        SetProgData_DBService()

    End Sub

    ''' <summary>
    ''' Keeps the export progress list pinned just above the status strip at its left edge. With Top
    ''' = 100, Height = 700, a list height of 150 and a strip height of 22, its Y position is 100 +
    ''' 700 − 150 − 22 − 2 = 626.
    ''' </summary>
    Private Sub Form1_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        If m_frmExportProgressbarList IsNot Nothing Then
            m_frmExportProgressbarList.Location = New Point(Me.Left + StatusStrip1.Left + 3, Me.Top + Me.Height - m_frmExportProgressbarList.Height - StatusStrip1.Height - 2)
        End If
    End Sub

#End Region

End Class

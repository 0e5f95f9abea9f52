' Handles events from the camera control, the file and folder views, the ribbon and the settings
' dialog on the main form, and turns them into global settings, registry values and camera calls.
' Most menu and ribbon clicks only forward a numeric code to RibbonAction, so menu and ribbon
' share one dispatch path. Camera startup runs once from a timer tick through DoInitCamera, which
' pushes the stored settings into the camera. Later camera events set shared flags such as
' gbLiveStreamOn and gCameraArmOpen, which HandleKeyEvent and other code read. The settings dialog
' is filled by ShowFrmSoftwareSettings, and its confirmed values come back through
' SettingsChanged, which writes them to the registry, gSettings and the camera.
Imports System.IO
Imports AlriRio.IniFileManager
Imports Atalasoft.Imaging
Imports Microsoft.VisualBasic.ApplicationServices
Imports Atalasoft.Imaging.Codec
Imports System.Runtime.InteropServices
Imports SceyeLic_Service

Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Closes any open preview window when the mouse leaves the file list. If the hover timer
    ''' exists, it is also disabled and its reference dropped, so it cannot fire again from this
    ''' instance.
    ''' </summary>
    Private Sub FileView1_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles FileView1.MouseLeave
        ' While m_bClosingPreview is True this handler returns at once. It is set for the teardown
        ' below and cleared after it.
        If m_bClosingPreview Then Exit Sub
        m_bClosingPreview = True
        ' Both branches close and release Preview; only the first also stops and releases the
        ' hover timer.
        If Not Timer_MouseOverFileItem Is Nothing Then
            If Not Preview Is Nothing Then
                Preview.Close()
                Preview = Nothing
            End If
            Timer_MouseOverFileItem.Enabled = False
            Timer_MouseOverFileItem = Nothing
        ElseIf Not Preview Is Nothing Then
            Preview.Close()
            Preview = Nothing
        End If
        m_bClosingPreview = False
    End Sub

    ''' <summary>
    ''' Resets the preview only when the cursor has moved more than 5 pixels on either axis from
    ''' g_FileInfoMousePosition, both in screen coordinates. For example, stored (100,100) and
    ''' current (103,104) does nothing, while (100,106) triggers it, so small jitter keeps an
    ''' existing preview.
    ''' </summary>
    Private Sub FileView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FileView1.MouseMove
        Dim p1 As Point = g_FileInfoMousePosition
        Dim p2 As Point = Control.MousePosition
        If (System.Math.Abs(p1.X - p2.X) > 5) Or (System.Math.Abs(p1.Y - p2.Y) > 5) Then
            ' With bPreventPreview set, the preview is only disabled; otherwise it is disabled and
            ' then enabled again, which resets it.
            If bPreventPreview Then
                DisablePreview()
            Else
                DisablePreview()
                EnablePreview()
            End If
        End If
    End Sub

    '###########################################################
    '##### Farbeinstellungen zwischen Menucam und Ribbon synchronisieren ( 11.05.2011 )
    Private Sub Profile_Color_normal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Profile_Color_normal.Click
        ' Each profile item forwards a fixed code to RibbonAction, the same path the ribbon uses,
        ' so color, grey and black-and-white choices stay in step between menu and ribbon. The
        ' codes are 31 to 33 for the normal profiles and 49 to 51 for the small ones.
        Me.RibbonAction(31, Nothing)
    End Sub
    Private Sub Profile_Grey_Normal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Profile_Grey_Normal.Click
        Me.RibbonAction(32, Nothing)
    End Sub

    Private Sub Profile_BW_normal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Profile_BW_normal.Click
        Me.RibbonAction(33, Nothing)
    End Sub
    Private Sub Profile_Color_small_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Profile_Color_small.Click
        Me.RibbonAction(49, Nothing)
    End Sub

    Private Sub Profile_Grey_Small_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Profile_Grey_Small.Click
        Me.RibbonAction(50, Nothing)
    End Sub

    Private Sub Profile_BW_small_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Profile_BW_small.Click
        Me.RibbonAction(51, Nothing)
    End Sub

    '###########################################################

    Private Sub RB_SetArchiveFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_SetArchiveFolder.Click
        ' Setting and opening the archive folder both go through RibbonAction, with codes 34 and
        ' 35.
        Me.RibbonAction(34, Nothing)
    End Sub

    Private Sub RB_GotToArchiveFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_GotToArchiveFolder.Click
        Me.RibbonAction(35, Nothing)
    End Sub

    Private Sub FolderView1_NodeClick(ByVal sender As Object, ByVal e As LogicNP.FolderViewControl.FolderViewEventArgs) Handles FolderView1.NodeClick
        ' Passes the clicked node's path as the argument, so RibbonAction receives the folder
        ' chosen in the tree.
        Me.RibbonAction(38, e.Node.Path)
    End Sub

    Private Sub RadButtonElement12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RadButtonElement11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Collects the base name of each .lng file in the program startup folder, cut at the first
    ''' dot: 'de.lng' gives 'de' and 'en.v2.lng' gives 'en'. An empty folder yields an empty
    ''' Collection, and the order is whatever GetFiles returns.
    ''' </summary>
    Private Function GetLngFilenames() As Collection
        '### used for OCR Language List in Program settings
        Dim hashlanguagelist As New Collection
        Dim path As String = gPaths.ProgramStartupPath
        Dim di As New IO.DirectoryInfo(path)
        Dim aryFi As IO.FileInfo() = di.GetFiles("*.lng")
        Dim fi As IO.FileInfo
        For Each fi In aryFi
            hashlanguagelist.Add(fi.Name.Split("."c)(0))
        Next
        Return hashlanguagelist
    End Function

    ''' <summary>
    ''' Builds the settings dialog without showing it, then returns it to the caller. It sets every
    ''' caption from gLanguage, fills the OCR language list, and loads the current values from the
    ''' registry, gSettings and the camera into the controls. b_Dirty is reset only after all
    ''' controls are loaded, so any flag raised by those assignments is cleared.
    ''' </summary>
    Private Function ShowFrmSoftwareSettings() As FrmSoftwareSettings
        Dim newFrmSoftwareSettings As FrmSoftwareSettings
        Dim frmSoftwareSettings As FrmSoftwareSettings = Nothing
        newFrmSoftwareSettings = New FrmSoftwareSettings
        With newFrmSoftwareSettings
            .Text = gLanguage.GetText("FrmSoftwareSettings_Title_Text")
            .GroupBox2.Text = gLanguage.GetText("FrmSoftwareSettings_ArchiveFolder_Text")
            .GroupBox3.Text = gLanguage.GetText("FrmSoftwareSettings_SaveDocument_Text")
            .GroupBox4.Text = gLanguage.GetText("FrmSoftwareSettings_FileFormat_Text")
            .GroupBox5.Text = gLanguage.GetText("FrmSoftwareSettings_AlternativeFileExtension_Text")
            .Button3.Text = gLanguage.GetText("FrmSoftwareSettings_OKButton_Text")
            .Button4.Text = gLanguage.GetText("FrmSoftwareSettings_AbortButton_Text")
            .CheckBox1.Text = gLanguage.GetText("FrmSoftwareSettings_AutoCloseDocument_Text")
            .CheckBox2.Text = gLanguage.GetText("FrmSoftwareSettings_AutoCloseDocumentAfterPDF_Text")
            .RadioButton3.Text = gLanguage.GetText("FrmSoftwareSettings_PowerFrequency50_Text")
            .RadioButton4.Text = gLanguage.GetText("FrmSoftwareSettings_PowerFrequency60_Text")
            .GroupBox_PowerFrequency.Text = gLanguage.GetText("FrmSoftwareSettings_PowerFrequencyGroup_Text")
            .RadioButton1.Text = gLanguage.GetText("FrmSoftwareSettings_JPGCompression_Text")
            .RadioButton2.Text = gLanguage.GetText("FrmSoftwareSettings_LZWCompression_Text")
            .m_strFolderBrowserDescription_Text = gLanguage.GetText("FrmSoftwareSettings_FolderBrowser_Text")
            .RB_FastMode_off.Text = gLanguage.GetText("FrmSoftwareSettings_FastModeOff_Text")
            .RB_FastMode_on.Text = gLanguage.GetText("FrmSoftwareSettings_FastModeOn_Text")
            .GroupBox6.Text = gLanguage.GetText("FrmSoftwareSettings_FastModeGroup_Text")

            .m_strMinuteText = gLanguage.GetText("FrmSoftwareSettings_TimeInterval_Minute_Text", "Minute")
            .m_strMinutesText = gLanguage.GetText("FrmSoftwareSettings_TimeInterval_Minutes_Text", "Minuten")
            .m_strSecondText = gLanguage.GetText("FrmSoftwareSettings_TimeInterval_Second_Text", "Sekunde")
            .m_strSecondsText = gLanguage.GetText("FrmSoftwareSettings_TimeInterval_Seconds_Text", "Sekunden")
            .m_strGroupBoxTimeIntervalText = gLanguage.GetText("FrmSoftwareSettings_TimeInterval_Groupbox_Text", "Zeitintervall für Zeit-Scan-Funktion")

            '########################
            '### new: OCR Language
            Dim OCRLanguageList As List(Of String)
            ' The handler is attached before GetLangList is called, so any GetTranslation raised
            ' during that call is answered by HandleEvent_OCRLanguageTranslation.
            Dim ocrObj As clsOCR = New clsOCR
            AddHandler ocrObj.GetTranslation, AddressOf Me.HandleEvent_OCRLanguageTranslation
            Dim sOCRLanguageToken As String
            OCRLanguageList = ocrObj.GetLangList
            .ComboBox_OCR_Language.Items.Clear()
            For Each sOCRLanguageToken In OCRLanguageList
                .ComboBox_OCR_Language.Items.Add(sOCRLanguageToken)
            Next
            .GroupBox_OCR_Language.Text = gLanguage.GetText("FrmSoftwareSettings_OCRLanguage_Groupbox_Text", "Sprache der Texterkennung (PDFPlus)")
            Dim m_ClsRegistry As New ClsRegistry
            ' The stored OCR language defaults to 'de' and is upper-cased before comparing. For
            ' example, a stored 'en' becomes 'EN' and selects the first item whose first two
            ' characters are 'EN'.
            Dim s_OCR_language_setting As String = m_ClsRegistry.GetStrValue("OCRLanguage", "Value", "de", False).ToUpper()
            Dim iSelection As Integer
            iSelection = -1
            Dim i As Integer
            For i = 0 To .ComboBox_OCR_Language.Items.Count - 1
                ' Takes the first two characters of each item as its token, so every item must be
                ' at least two characters long for Substring to succeed.
                Dim token As String = .ComboBox_OCR_Language.Items(i).ToString().Substring(0, 2)
                If token = s_OCR_language_setting Then
                    iSelection = i
                    Exit For
                End If
            Next
            ' If no item matches, iSelection stays -1 and the combo box shows no selection.
            .ComboBox_OCR_Language.SelectedIndex = iSelection

            ' The stored interval is converted with CInt; the default '10' is used when no value
            ' exists.
            .SetTimeIntervalTrackbar(CInt(m_ClsRegistry.GetStrValue("", "TimeScanInterval", "10")))

            ' The OCR language group is editable only when VerifyULic succeeds; the same check
            ' gates the PDFPlus button in Timer_SetFormMaxSize_Tick.
            If Not VerifyULic() Then
                .GroupBox_OCR_Language.Enabled = False
            Else
                .GroupBox_OCR_Language.Enabled = True
            End If

            ' Compression type 0 selects the first radio button, captioned as JPG; any other value
            ' selects the second, captioned as LZW.
            If (gSettings.SnapshotCompressionType = 0) Then
                .RadioButton1.Checked = True
            Else
                .RadioButton2.Checked = True
            End If
            .TextBox1.Text = gSettings.ArchiveFolder
            .CheckBox1.Checked = gSettings.AutoClose
            .CheckBox2.Checked = gSettings.AutoCloseAfterPDF
            ' Unlike the other reads here, this one gives the full key path and passes True as the
            ' last argument. Any value other than '50', including '60', selects the second radio
            ' button.
            If (m_ClsRegistry.GetStrValue("Software\Telratro\sceye5\sceye_service\PowerFrequency", "PowerFrequency", "50", True) = "50") Then
                .RadioButton3.Checked = True
                .RadioButton4.Checked = False
            Else
                .RadioButton3.Checked = False
                .RadioButton4.Checked = True
            End If

            ' '0', which is also the default, keeps the .tiff extension; any other value selects
            ' the alternative. This matches what SettingsChanged writes.
            If (m_ClsRegistry.GetStrValue("AlternativeFileExtension", "Value", "0") = "0") Then
                .RadioButton5.Checked = True
                .RadioButton6.Checked = False
            Else
                .RadioButton5.Checked = False
                .RadioButton6.Checked = True
            End If
            Dim iFastModeStatus As Integer = 0
            ' Fast mode is read from the camera itself through the ByRef argument, not from
            ' gSettings. Zero means off, and any non-zero value means on.
            CamControl1.GetFastModeStatus(iFastModeStatus)
            If iFastModeStatus = 0 Then
                .RB_FastMode_on.Checked = False
                .RB_FastMode_off.Checked = True
            Else
                .RB_FastMode_on.Checked = True
                .RB_FastMode_off.Checked = False
            End If

            .b_Dirty = False
        End With
        Return newFrmSoftwareSettings
    End Function

    ''' ------------------------------------------------------------------------------------------
    ''' <summary>
    ''' translate language to OCR language token
    ''' </summary>
    ''' <param name="strToken"></param>
    ''' <param name="strLanguageName"></param>
    ''' ------------------------------------------------------------------------------------------
    Private Sub HandleEvent_OCRLanguageTranslation(ByVal strToken As String, ByRef strLanguageName As String)
        ' Builds the key from the token, so token 'EN' looks up
        ' FrmSoftwareSettings_OCRLanguage_EN_Text. The text goes back to the raising clsOCR object
        ' through the ByRef parameter.
        strLanguageName = gLanguage.GetText("FrmSoftwareSettings_OCRLanguage_" & strToken & "_Text")
    End Sub

    ''' <summary>
    ''' Brings the camera up in a fixed order. On first start it seeds a registry value; it then
    ''' names the application, lays out the form, initializes the camera with the licence and starts
    ''' the live stream. Only after that are the stored brightness, color mode, compression,
    ''' resolution, light profile, filter, laser, contrast and save options pushed. Animation, auto
    ''' white balance and the retry limits follow, and the camera and viewer controls are made
    ''' visible last.
    ''' </summary>
    Private Sub DoInitCamera()
        WriteLogFile("Init Camera start")

        ' On first start the per-user key is opened for writing. If it is missing, each level of
        ' the path is created in turn and the key is reopened; registry names are
        ' case-insensitive, so the lower-case last level is the same key. A failure while creating
        ' is swallowed and leaves regKey Nothing, so no value is written.
        If CheckFirstStart(False) Then
            Dim regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Telratro\Sceye5\sceye_menu\AlriRio", True)
            If regKey Is Nothing Then
                Try
                    Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Telratro\Sceye5\")
                    Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Telratro\Sceye5\sceye_menu")
                    Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Telratro\Sceye5\sceye_menu\alririo")
                    regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Telratro\Sceye5\sceye_menu\AlriRio", True)
                Catch ex As Exception
                End Try
            End If
            If regKey IsNot Nothing Then
                ' The number is stored as a string, so CStr(307200.0) writes '307200'.
                regKey.SetValue("SettingsBitArray", CStr(307200.0))
            End If
        End If

        CamControl1.SetAppName("AlriRio") ' voruebergehend bis zu tiefgehenderen Loesung
        PositionElements(False)

        CamControl1.InitCameraExt(g_LicenceName, g_LicenceKey)
        ' If this changes the button state, RTB_Autocrop_ToggleStateChanged runs, because
        ' m_bLockToggleStateEvent is not set here. It then also sends SetAutoDetection(0) and sets
        ' gSettings.SelectionType to 0.
        RTB_Autocrop.ToggleState = Telerik.WinControls.Enumerations.ToggleState.Off
        CamControl1.StartLive()

        m_bMenuVisible = True

        CameraSetBrightness(gSettings.Brightness)
        CameraSetColormode(gSettings.Colormode)
        CameraSetCompression(gSettings.SnapshotCompression)
        CameraSetResolution(gSettings.SnapshotResolution)
        CameraSetLightProfile(gSettings.LightProfile)
        CameraSetFilter(gSettings.SnapshotFilter)
        CameraSetLaser(gSettings.LaserSwitch)

        CamControl1.SetSaveColorMode(gSettings.Colormode)
        CamControl1.SetSaveDPI(gSettings.SnapshotResolution)
        CamControl1.SetContrast(gSettings.Contrast)
        SyncSettingsToCamera(True, False)

        Dim reg As New ClsRegistry
        ' AnimationTime defaults to '3' and is converted only when numeric. For example, '5' gives
        ' 5 and 'abc' leaves 3. '99999999999' passes IsNumeric but overflows CInt, so the Catch
        ' restores 3.
        Dim strAnimationTime As String = reg.GetStrValue("", "AnimationTime", "3")
        Dim lAnimationTyp As Integer = 3
        If IsNumeric(strAnimationTime) Then
            Try
                lAnimationTyp = CInt(strAnimationTime)
            Catch ex As Exception
                lAnimationTyp = 3
            End Try
        End If
        CamControl1.SetAnimation(lAnimationTyp, 1)

        WriteLogFile("Init Camera stop")

        '#################################################################################
        '### activating AutoWhiteBalance ###############################################
        CamControl1.SetSpecialFeatures(200, 1) '#activates AutoWhiteBalance
        ' gbAutoWhiteBalance mirrors the state just sent to the camera. AxCam1_SettingsSelected
        ' reads it to decide whether value 32768 turns the feature off or on.
        gbAutoWhiteBalance = True
        '#################################################################################

        Dim cMaxLoopUSBtimes As String = reg.GetStrValue("", "MaxLoopUSB", "3")
        ' Each retry limit is sent only when the stored text is numeric; otherwise no call is
        ' made. Both default to '3'.
        If IsNumeric(cMaxLoopUSBtimes) Then
            CamControl1.SetSpecialFeatures(100, CInt(cMaxLoopUSBtimes)) 'SetSpecialFeatures 100=USB; 101=CamArm
        End If
        Dim cMaxLoopCamArm As String = reg.GetStrValue("", "MaxLoopCamArm", "3")
        If IsNumeric(cMaxLoopCamArm) Then
            CamControl1.SetSpecialFeatures(101, CInt(cMaxLoopCamArm)) 'SetSpecialFeatures 100=USB; 101=CamArm
        End If
        reg = Nothing
        SetProgData_DBService()

        ' The camera and viewer controls become visible only after initialization and all settings
        ' calls above have run.
        CamControl1.Visible = True
        VelmeVia1.Visible = True

    End Sub

    ''' <summary>
    ''' Unless only the file list is requested, the folder tree's current node is re-selected by its
    ''' path, which requires a selected node. The file list is refreshed in both cases.
    ''' </summary>
    Private Sub FileAndFolderRefresh(Optional ByVal bFileViewOnly As Boolean = False)
        If bFileViewOnly = False Then
            FolderView1.SelectNode(FolderView1.SelectedNode.Path, True, True)
        End If
        FileView1.RefreshView()

    End Sub

    ''' <summary>
    ''' Sets zoom level 1 when the dialog asks for an enlarged view, and 0 otherwise.
    ''' </summary>
    Private Sub gFrmSoftwareSettings_AdjustCamera(ByVal bEnlargeView As Boolean) Handles gFrmSoftwareSettings.AdjustCamera
        If bEnlargeView Then
            CamControl1.SetLensZoom(1)
        Else
            CamControl1.SetLensZoom(0)
        End If
    End Sub

    ''' <summary>
    ''' Receives the values confirmed in the settings dialog and stores each one. Power frequency,
    ''' OCR language, extension choice and time-scan interval go to the registry; archive folder,
    ''' auto-close flags and compression go to gSettings; fast mode goes straight to the camera.
    ''' iOCRLanguageIndex must be a valid index into the dialog's combo box, because the item is
    ''' read by that index.
    ''' </summary>
    Private Sub gFrmSoftwareSettings_SettingsChanged(ByVal strArchiveFolder As String, _
                                                     ByVal bAutoCloseDocument As Boolean, _
                                                     ByVal bAutoCloseDocumentAfterPDF As Boolean, _
                                                     ByVal iFileCompression As Integer, _
                                                     ByVal bPowerFrequence_50Hz As Boolean, _
                                                     ByVal strDefaultExtension As String, _
                                                     ByVal bFastMode As Boolean, _
                                                     ByVal iOCRLanguageIndex As Integer, _
                                                     ByVal iTimeInterval As Integer) _
                                                     Handles gFrmSoftwareSettings.SettingsChanged

        Dim m_ClsRegistry As New ClsRegistry
        If bPowerFrequence_50Hz = True Then
            m_ClsRegistry.WriteStrValue("Software\Telratro\sceye5\sceye_service\PowerFrequency", "PowerFrequency", "50", True)
        Else
            m_ClsRegistry.WriteStrValue("Software\Telratro\sceye5\sceye_service\PowerFrequency", "PowerFrequency", "60", True)
        End If

        ' Stores only the two-character token, the same form ShowFrmSoftwareSettings compares
        ' against when reselecting. That read upper-cases the value, so the stored case does not
        ' matter there.
        m_ClsRegistry.WriteStrValue("OCRLanguage", "Value", gFrmSoftwareSettings.ComboBox_OCR_Language.Items(iOCRLanguageIndex).ToString().Substring(0, 2))

        ' The folder is applied through SetArchiveFolder first and then also becomes the default
        ' archive folder in gSettings.
        SetArchiveFolder(strArchiveFolder, True)
        gSettings.DefaultArchiveFolder = strArchiveFolder
        gSettings.AutoClose = bAutoCloseDocument
        gSettings.AutoCloseAfterPDF = bAutoCloseDocumentAfterPDF
        gSettings.SnapshotCompressionType = iFileCompression

        ' Only exactly '.tiff' keeps the long extension and writes '0'. Any other string, such as
        ' '.tif' or an empty one, writes '1' and switches the viewer to '.tif'.
        ' AlternativeFileExtension reads this same value.
        If strDefaultExtension = ".tiff" Then
            m_ClsRegistry.WriteStrValue("AlternativeFileExtension", "Value", "0")
            VelmeVia1.SetDefaultExtension(".tiff")
        Else
            m_ClsRegistry.WriteStrValue("AlternativeFileExtension", "Value", "1")
            VelmeVia1.SetDefaultExtension(".tif")
        End If
        ' Fast mode is sent as special feature 10 with 1 or 0; ShowFrmSoftwareSettings reads it
        ' back through GetFastModeStatus.
        If bFastMode Then
            CamControl1.SetSpecialFeatures(10, 1)
        Else
            CamControl1.SetSpecialFeatures(10, 0)
        End If
        ' The interval is stored as text, and ShowFrmSoftwareSettings converts it back with CInt.
        m_ClsRegistry.WriteStrValue("", "TimeScanInterval", CStr(iTimeInterval))

    End Sub

    Private Sub RadMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadMenuItem1.Click
        ' These menu items forward codes 46 to 48 to RibbonAction.
        Me.RibbonAction(46, Nothing)
    End Sub
    Private Sub RadMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadMenuItem2.Click
        Me.RibbonAction(47, Nothing)
    End Sub
    Private Sub RadMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadMenuItem3.Click
        Me.RibbonAction(48, Nothing)
    End Sub

    Private Sub Timer_InitCamera_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_InitCamera.Tick
        ' The timer is disabled before DoInitCamera runs, so a further tick cannot start a second
        ' initialization.
        Me.Timer_InitCamera.Enabled = False
        DoInitCamera()
    End Sub

    Private Sub RadButtonElement1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadButtonElement1.Click
        ' The button is disabled and the wait cursor shown while ShowHelp runs, so repeated clicks
        ' cannot start it twice; both are restored afterwards.
        RadButtonElement1.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        ShowHelp()
        RadButtonElement1.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Replaces every '.tiff' with '.tif' when the registry value is '1', so 'page.tiff' becomes
    ''' 'page.tif'. With '0', the default, or any other value, the input comes back unchanged. The
    ''' ByRef argument itself is not modified.
    ''' </summary>
    Private Function AlternativeFileExtension(ByRef strInputString As String) As String
        Dim m_ClsRegistry As New ClsRegistry
        If (m_ClsRegistry.GetStrValue("AlternativeFileExtension", "Value", "0") = "1") Then
            Return strInputString.Replace(".tiff", ".tif")
        Else
            Return strInputString
        End If
    End Function

    Private Sub Form2_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        ' Both the start of a window resize and a ribbon resize recompute the maximum form size.
        SetFormMaxSize()
    End Sub

    Private Sub RibbonBar_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles RibbonBar.Resize
        SetFormMaxSize()
    End Sub

    ''' <summary>
    ''' On each tick, size and location are stored only while the window is not maximized, so the
    ''' rectangle keeps the last normal bounds. The PDFPlus button is refreshed from the licence
    ''' check unless a flash snapshot lock is active, and the maximum size is then recomputed.
    ''' </summary>
    Private Sub Timer_SetFormMaxSize_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_SetFormMaxSize.Tick
        If Me.WindowState <> FormWindowState.Maximized Then
            m_rectCurrWindowSizeAndLocation.Size = Me.Size
            m_rectCurrWindowSizeAndLocation.Location = Me.Location
        End If
        If Not m_bLockSnapshotDuringFlash Then
            If VerifyULic() Then
                RB_PDFPlus.ToolTipText = gLanguage.GetText("Ribbonbar_Button_PDFPlus_Tooltip")
                RB_PDFPlus.Enabled = True
            Else
                RB_PDFPlus.ToolTipText = gLanguage.GetText("Ribbonbar_Button_PDFPlus_notactive_Tooltip")
                RB_PDFPlus.Enabled = False
            End If
        End If
        SetFormMaxSize()
    End Sub

    Private Sub AxCam1_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    '##############################################################################################################################
    '##### Eventhandler NewObjectDetected

    ''' --------------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Event Handler für das Control-Event "CamControl1_NewObjectDetected"
    ''' Status: -1 = neuer Frame oder Lichtumschaltung / 1 = Rahmenabdeckung / 2 = Objekt für Snapshot erreicht
    ''' </summary>
    ''' <remarks>
    ''' In dieser Funktion befindet sich eine Verriegelung für die parallele Abarbeitung (m_bLockNewObjectDetectedEvent)
    ''' </remarks>
    '''
    Private Sub AxCam1_NewObjectDetected(ByVal status As Integer, ByVal ObjCounter As Integer, ByVal AutoBrightnessSteadyState As Integer, ByVal NumValidCorners As Integer) Handles CamControl1.NewObjectDetected
        ' Returns at once if a call is already in progress. Status -1 is ignored; any other status
        ' adds a snapshot task, but only while auto snapshot is toggled on. The remaining
        ' arguments are not used.
        If m_bLockNewObjectDetectedEvent Then Exit Sub

        m_bLockNewObjectDetectedEvent = True

        If status <> -1 Then
            If RTB_AutoSnapshot.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On Then
                AddSnapshotTask()
            End If
        End If

        m_bLockNewObjectDetectedEvent = False

    End Sub

    ''' <summary>
    ''' The camera's state: the snapshot needs a running live stream and an open (connected) camera.
    ''' The scan buttons come on 2 s after the stream starts and go off (with the time scan) when it
    ''' stops.
    ''' </summary>
    Private Sub CamControl1_Initialized() Handles CamControl1.Initialized
        bSceyeInitialized = True
    End Sub

    Private Sub CamControl1_LiveStreamOn() Handles CamControl1.LiveStreamOn
        ' The flag is set before RibbonAction(20) runs, so the action already sees the stream as
        ' on. While the flag is False, HandleKeyEvent acts on no key except F1.
        gbLiveStreamOn = True
        RibbonAction(20)
    End Sub

    Private Sub CamControl1_LiveStreamOff() Handles CamControl1.LiveStreamOff
        ' The flag is cleared before RibbonAction(19) runs, mirroring the stream-on handler.
        gbLiveStreamOn = False
        RibbonAction(19)
    End Sub

    Private Sub CamControl1_CamOpen() Handles CamControl1.CamOpen
        ' gCameraArmOpen follows the camera's open and closed events.
        gCameraArmOpen = True
    End Sub

    Private Sub CamControl1_CamClosed() Handles CamControl1.CamClosed
        gCameraArmOpen = False
    End Sub

    ''' --------------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Event Handler für die Cam-Control-Events "SettingsSelected"
    ''' </summary>
    ''' <param name="iSelectedBitArray"></param>
    ''' 
    ''' <remarks>
    ''' Steuerung aller Einstellungen des Sersors sowie die Einstellung der daraus resultierenden IPs von allen Anwnendungen 
    ''' SettingsBitBay ist die Übertragungsgröße dieser Events.
    ''' </remarks>
    '''
    Private Sub AxCam1_SettingsSelected(ByVal iSelectedBitArray As Integer) Handles CamControl1.SettingsSelected
        ' Each case matches exactly one bit value, so a combined value such as 9 (8 + 1) matches
        ' no case and only triggers the save at the end. Bits 1, 2 and 4 set both color mode
        ' fields to 1, 2 and 3. Bits 8, 16, 32 and 131072 set the resolution to 100, 200, 300 and
        ' 400, and bits 64, 128 and 256 set the filter to 2, 1 and 0.
        Select Case iSelectedBitArray
            Case 1
                gSettings.Colormode = 1
                gSettings.SnapshotColormode = 1
            Case 2
                gSettings.Colormode = 2
                gSettings.SnapshotColormode = 2
            Case 4
                gSettings.Colormode = 3
                gSettings.SnapshotColormode = 3
            Case 8
                gSettings.SnapshotResolution = 100
            Case 16
                gSettings.SnapshotResolution = 200
            Case 32
                gSettings.SnapshotResolution = 300
            Case 64
                gSettings.SnapshotFilter = 2
            Case 128
                gSettings.SnapshotFilter = 1
            Case 256
                gSettings.SnapshotFilter = 0
            Case 512
                gSettings.Brightness = 65536
            Case 16384
                ' Toggles the selection type and shows it on the Autocrop button while
                ' m_bLockToggleStateEvent is set. RTB_Autocrop_ToggleStateChanged therefore
                ' returns at once and does not call SetAutoDetection.
                If gSettings.SelectionType = 1 Then
                    gSettings.SelectionType = 0
                    Me.m_bLockToggleStateEvent = True
                    RTB_Autocrop.ToggleState = Telerik.WinControls.Enumerations.ToggleState.Off
                    Me.m_bLockToggleStateEvent = False
                Else
                    gSettings.SelectionType = 1
                    Me.m_bLockToggleStateEvent = True
                    RTB_Autocrop.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
                    Me.m_bLockToggleStateEvent = False
                End If
            Case 32768
                ' When auto white balance is on, it is switched off and feature 7 runs between two
                ' message boxes, leaving auto white balance off. When it is off, it is switched
                ' back on, so successive presses alternate between the two.
                If (gbAutoWhiteBalance) Then
                    gbAutoWhiteBalance = False
                    CamControl1.SetSpecialFeatures(200, 0) 'ausschalten AutoWhiteBalance
                    MsgBox(gLanguage.GetText("WhiteCalibration1_Text", "White Calibration Initiated"))
                    CamControl1.SetSpecialFeatures(7, 0)
                    MsgBox(gLanguage.GetText("WhiteCalibration2_Text", "Calibration complete"))
                Else
                    gbAutoWhiteBalance = True
                    CamControl1.SetSpecialFeatures(200, 1) 'einschalten AutoWhiteBalance
                End If
            Case 131072
                gSettings.SnapshotResolution = 400
        End Select
        ' Settings are saved to the registry on every call, even when no case matched.
        gSettings.SaveSettingToReg()
    End Sub

    Private Sub Profile_Image_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Profile_Color_Image.Click
        Me.RibbonAction(52, Nothing)
    End Sub

    ''' <summary>
    ''' Maps keys to actions and reports whether the key was consumed; when it was,
    ''' aKeyEventArgs.Handled is also set if an argument was given. Two early exits come first:
    ''' during a flash snapshot lock every key returns True, and without a live stream every key
    ''' returns True with only F1 acting. Neither early exit sets Handled on the arguments.
    ''' </summary>
    Private Function HandleKeyEvent(ByRef aKeyEventArgs As KeyEventArgs, _
                                    ByVal bIntHandled As Boolean, _
                                    ByVal KeyCode As Keys, _
                                    ByVal bShiftPressed As Boolean, _
                                    ByVal bAltPressed As Boolean, _
                                    ByVal bCtrlPressed As Boolean) As Boolean

        Dim bHandledByThisFunction As Boolean = False

        If m_bLockSnapshotDuringFlash Then
            bHandledByThisFunction = True
            Return True
        End If

        If Not gbLiveStreamOn Then
            If KeyCode = Keys.F1 Then ShowHelp()
            bHandledByThisFunction = True
            Return True
        End If

        Select Case KeyCode
            ' Keyboard-Command-List:
            Case Keys.F1
                ShowHelp()
                bHandledByThisFunction = True
            ' Letter commands need Ctrl alone. For example, Ctrl+S saves, while Ctrl+Shift+S or a
            ' plain S leaves the flag False, so the key is passed on.
            Case Keys.S
                If bCtrlPressed And Not bAltPressed And Not bShiftPressed Then
                    UserActionSave()
                    bHandledByThisFunction = True
                End If
            Case Keys.P
                If bCtrlPressed And Not bAltPressed And Not bShiftPressed Then
                    UserActionPrint()
                    bHandledByThisFunction = True
                End If
            Case Keys.D
                If bCtrlPressed And Not bAltPressed And Not bShiftPressed Then
                    UserActionAutoSave()
                    bHandledByThisFunction = True
                End If
            Case Keys.Y
                If bCtrlPressed And Not bAltPressed And Not bShiftPressed Then
                    NewFile(True)
                    bHandledByThisFunction = True
                End If
            ' Numpad keys act without any modifier check. Plus and minus step brightness by one,
            ' multiply resets Brightness to its fixed value and resyncs, and divide cycles the
            ' color mode.
            Case Keys.Add
                CamControl1.SetBrightnessDelta(1)
                bHandledByThisFunction = True
            Case Keys.Subtract
                CamControl1.SetBrightnessDelta(-1)
                bHandledByThisFunction = True
            Case Keys.Multiply
                gSettings.Brightness = 65536
                SyncSettingsToCamera(True, False)
                bHandledByThisFunction = True
            Case Keys.Divide


                ' Cycles the color mode 1 → 2 → 3 → 1. Any other stored value is left as it is but
                ' still synced.
                Select Case gSettings.Colormode
                    Case 1
                        gSettings.Colormode = 2
                    Case 2
                        gSettings.Colormode = 3
                    Case 3
                        gSettings.Colormode = 1
                End Select
                SyncSettingsToCamera(False, False)
                bHandledByThisFunction = True
            ' Space or period takes a snapshot only while the viewer's scan button is enabled;
            ' otherwise the key is not marked handled.
            Case Keys.Space, Keys.OemPeriod 'Snapshot
                If VelmeVia1.ScanButtonEnabled Then
                    AddSnapshotTask()
                    bHandledByThisFunction = True
                End If
            ' For digits, Alt alone selects a ribbon tab and Ctrl alone runs an output action:
            ' Ctrl+1 makes a PDF, Ctrl+2 a JPG, Ctrl+3 an email and Ctrl+4 prints. The key counts
            ' as handled even when neither modifier combination applies.
            Case Keys.D1
                If bAltPressed And Not bCtrlPressed And Not bShiftPressed Then
                    Me.RadRibbonBarCommandTab1.IsSelected = True
                ElseIf bCtrlPressed And Not bAltPressed And Not bShiftPressed Then
                    UserActionPDF(False)
                End If
                bHandledByThisFunction = True
            Case Keys.D2
                If bAltPressed And Not bCtrlPressed And Not bShiftPressed Then
                    Me.RadRibbonBarCommandTab3.IsSelected = True
                ElseIf bCtrlPressed And Not bAltPressed And Not bShiftPressed Then
                    UserActionJPG()
                End If
                bHandledByThisFunction = True
            Case Keys.D3
                If bAltPressed And Not bCtrlPressed And Not bShiftPressed Then
                    Me.RadRibbonBarCommandTab4.IsSelected = True
                ElseIf bCtrlPressed And Not bAltPressed And Not bShiftPressed Then
                    UserActionEmail()
                End If
                bHandledByThisFunction = True
            Case Keys.D4
                If bCtrlPressed And Not bAltPressed And Not bShiftPressed Then
                    UserActionPrint()
                End If
                bHandledByThisFunction = True
            ' Ctrl+0 runs the PDF action with True only while the PDFPlus button is enabled, which
            ' follows the licence check in Timer_SetFormMaxSize_Tick.
            Case Keys.D0
                If bCtrlPressed And Not bAltPressed And Not bShiftPressed Then
                    If Me.RB_PDFPlus.Enabled Then
                        UserActionPDF(True)
                    End If
                End If
                bHandledByThisFunction = True
            Case Else
                bHandledByThisFunction = False
        End Select
        If bHandledByThisFunction Then
            If Not aKeyEventArgs Is Nothing Then
                aKeyEventArgs.Handled = True
            End If
        End If
        Return bHandledByThisFunction
    End Function

    Private Sub RTB_Autocrop_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RTB_Autocrop.MouseDown
        ' The button shifts vertically as feedback: 1 pixel down while pressed, 2 pixels up on
        ' hover and back to 0 on leave.
        Me.RTB_Autocrop.PositionOffset = New Drawing.SizeF(0, 1)
    End Sub

    Private Sub RTB_Autocrop_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RTB_Autocrop.MouseEnter
        Me.RTB_Autocrop.PositionOffset = New Drawing.SizeF(0, -2)
    End Sub

    Private Sub RTB_Autocrop_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RTB_Autocrop.MouseLeave
        Me.RTB_Autocrop.PositionOffset = New Drawing.SizeF(0, 0)
    End Sub

    Private Sub RTB_Autocrop_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles RTB_Autocrop.ToggleStateChanged
        ' Skipped while AxCam1_SettingsSelected changes the button, because that change already
        ' came from the camera. Otherwise, On turns camera auto detection on and sets
        ' SelectionType to 1, and Off does the reverse. Any other toggle state changes nothing.
        If Me.m_bLockToggleStateEvent Then Exit Sub
        If RTB_Autocrop.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On Then
            CamControl1.SetAutoDetection(1)
            gSettings.SelectionType = 1
        ElseIf RTB_Autocrop.ToggleState = Telerik.WinControls.Enumerations.ToggleState.Off Then
            CamControl1.SetAutoDetection(0)
            gSettings.SelectionType = 0
        End If
    End Sub

    Private Sub RTB_Kompaktmodus_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RTB_Kompaktmodus.MouseDown
        ' Uses the same press and hover offsets as the Autocrop button.
        Me.RTB_Kompaktmodus.PositionOffset = New Drawing.SizeF(0, 1)
    End Sub

    Private Sub RTB_Kompaktmodus_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RTB_Kompaktmodus.MouseEnter
        Me.RTB_Kompaktmodus.PositionOffset = New Drawing.SizeF(0, -2)
    End Sub

    Private Sub RTB_Kompaktmodus_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RTB_Kompaktmodus.MouseLeave
        Me.RTB_Kompaktmodus.PositionOffset = New Drawing.SizeF(0, 0)
    End Sub

    Private Sub RTB_Kompaktmodus_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles RTB_Kompaktmodus.ToggleStateChanged
        ' Off expands the ribbon; any other state collapses it, focuses it and selects the first
        ' tab.
        If RTB_Kompaktmodus.ToggleState = Telerik.WinControls.Enumerations.ToggleState.Off Then
            RibbonBar.Expanded = True
        Else
            RibbonBar.Expanded = False
            RibbonBar.Focus()
            Me.RadRibbonBarCommandTab1.IsSelected = True
        End If
    End Sub

    ''' <summary>
    ''' Answers the viewer's registry read through the ByRef strValue, so the viewer reads through
    ''' ClsRegistry instead of opening the registry itself.
    ''' </summary>
    Private Sub VelmeVia1_ReadRegistry(ByVal strRegSubFolder As String, ByVal strKey As String, ByRef strValue As String, ByVal strDefaultValue As String) Handles VelmeVia1.ReadRegistry
        Dim m_ClsRegistry As New ClsRegistry
        strValue = m_ClsRegistry.GetStrValue(strRegSubFolder, strKey, strDefaultValue)

        m_ClsRegistry = Nothing

    End Sub

    Private Sub VelmeVia1_ScanRequest() Handles VelmeVia1.ScanRequest
        ' A scan request from the viewer runs RibbonAction code 0, the same path as the ribbon's
        ' scan.
        Me.RibbonAction(0, Nothing)
    End Sub

    Private Sub VelmeVia1_WriteRegistry(ByVal strRegSubFolder As String, ByVal strKey As String, ByVal strValue As String) Handles VelmeVia1.WriteRegistry

        ' The write counterpart of VelmeVia1_ReadRegistry, which routes the viewer's values
        ' through ClsRegistry.
        Dim m_ClsRegistry As New ClsRegistry
        m_ClsRegistry.WriteStrValue(strRegSubFolder, strKey, strValue)
        m_ClsRegistry = Nothing

    End Sub

    Private Sub gFrmSoftwareSettings_UpdateLngFile(ByVal strLanguage As String) Handles gFrmSoftwareSettings.UpdateLngFile

        ' Calls SetProgData_DBService before asking gLanguage to update the given language, then
        ' reports the result. 0 means success, 1 means the file is already current, and anything
        ' else is an error; all three are shown as information messages.
        SetProgData_DBService()

        Dim iUpdateAns As Integer = gLanguage.UpdateLanguage(strLanguage)
        Dim strMsg As String
        strMsg = gLanguage.GetText("LngUpdate_successful_text", "Language update successful")
        Select Case iUpdateAns
            Case 0
                MsgBox(strMsg, MsgBoxStyle.Information)
            Case 1
                strMsg = gLanguage.GetText("LngUpdate_NoNewFile_text", "Your current language file is up to date")
                MsgBox(strMsg, MsgBoxStyle.Information)
            Case Else
                strMsg = gLanguage.GetText("LngUpdate_Error_text", "Error updating language file")
                MsgBox(strMsg, MsgBoxStyle.Information)

        End Select
    End Sub

    Private Sub RTB_Kompaktmodus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RTB_Kompaktmodus.Click
    End Sub

    Private Sub RB_Tutorial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Tutorial.Click

    End Sub
End Class

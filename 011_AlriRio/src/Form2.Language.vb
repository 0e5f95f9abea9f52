' Localizes the main form at runtime and queues snapshot requests. SetLanguage reads every caption
' and tooltip from the global language object gLanguage through GetText. It applies them to the
' file view's string resources, the ribbon tabs, chunks, buttons and program-menu items, then
' copies camera-menu texts into the registry through SetRegMessage and tells the embedded controls
' to reload their own language. SetRegMessage looks up one token and writes it under a fixed HKCU
' key only when the translation is non-empty; its one-argument overload reuses the token as the
' value name. AddSnapshotTask appends a snapshot request to a list guarded by a shared lock
' object, holding at most two pending entries.
Imports System.Web.Services.Protocols
Imports AlriRio.Telratro
Imports System.IO

Partial Public Class Form2
    Inherits System.Windows.Forms.Form

#Region "Private Methods"
    ''' <summary>
    ''' Pushes the current language into every localized surface of the form in three phases:
    ''' control texts first, then registry messages for the camera menu, then the embedded controls
    ''' that load language themselves. Calling it again after gLanguage switches language re-applies
    ''' all texts, because every assignment overwrites the previous value.
    ''' </summary>
    Private Sub SetLanguage()
        ' Local alias for the global language object, used for the control-text phase; from the
        ' registry phase on, the code reads gLanguage directly.
        Dim csLanguage As ClsLanguage = gLanguage

        ' The wait cursor covers the whole run, including roughly seventy registry writes below,
        ' and is put back to the default at the end of this method.
        Cursor = Cursors.WaitCursor
        ' The file view exposes its built-in menu and column-header texts through this resource
        ' manager, indexed by the STR_ constants. Each assignment below replaces one of those
        ' texts.
        Dim sr As LogicNP.FileViewControl.StringResourceManager = FileView1.StringResources
        ' Every file-view key follows the pattern "FileView_" + constant name + "_Text". For
        ' example, STR_NEWFOLDER reads "FileView_STR_NEWFOLDER_Text", so a new constant needs a
        ' matching entry in the language data.
        sr(LogicNP.FileViewControl.StringResourceManager.STR_ARRANGEICONS) = csLanguage.GetText("FileView_STR_ARRANGEICONS_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_ASWEBSITE) = csLanguage.GetText("FileView_STR_ASWEBSITE_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_AUTOARRANGE) = csLanguage.GetText("FileView_STR_AUTOARRANGE_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_COLUMNNAME_DATEMODIFIED) = csLanguage.GetText("FileView_STR_COLUMNNAME_DATEMODIFIED_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_COLUMNNAME_NAME) = csLanguage.GetText("FileView_STR_COLUMNNAME_NAME_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_COLUMNNAME_SIZE) = csLanguage.GetText("FileView_STR_COLUMNNAME_SIZE_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_COLUMNNAME_TYPE) = csLanguage.GetText("FileView_STR_COLUMNNAME_TYPE_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_DATE) = csLanguage.GetText("FileView_STR_DATE_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_DETAILS) = csLanguage.GetText("FileView_STR_DETAILS_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_FOLDER) = csLanguage.GetText("FileView_STR_FOLDER_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_LARGEICONS) = csLanguage.GetText("FileView_STR_LARGEICONS_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_LINEUPICONS) = csLanguage.GetText("FileView_STR_LINEUPICONS_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_LIST) = csLanguage.GetText("FileView_STR_LIST_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_NAME) = csLanguage.GetText("FileView_STR_NAME_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_NEW) = csLanguage.GetText("FileView_STR_NEW_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_NEWFOLDER) = csLanguage.GetText("FileView_STR_NEWFOLDER_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_PASTE) = csLanguage.GetText("FileView_STR_PASTE_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_PASTESHORTCUT) = csLanguage.GetText("FileView_STR_PASTESHORTCUT_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_PROPERTIES) = csLanguage.GetText("FileView_STR_PROPERTIES_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_REFRESH) = csLanguage.GetText("FileView_STR_REFRESH_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_SHORTCUT) = csLanguage.GetText("FileView_STR_SHORTCUT_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_SHOWINGROUPS) = csLanguage.GetText("FileView_STR_SHOWINGROUPS_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_SIZE) = csLanguage.GetText("FileView_STR_SIZE_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_SMALLICONS) = csLanguage.GetText("FileView_STR_SMALLICONS_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_THUMBNAILS) = csLanguage.GetText("FileView_STR_THUMBNAILS_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_TILES) = csLanguage.GetText("FileView_STR_TILES_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_TYPE) = csLanguage.GetText("FileView_STR_TYPE_Text", "")
        sr(LogicNP.FileViewControl.StringResourceManager.STR_VIEW) = csLanguage.GetText("FileView_STR_VIEW_Text", "")

        ' Refresh view
        FileView1.ViewStyle = LogicNP.FileViewControl.ViewStyles.List
        ' The view style is switched away and back so the control picks up the new column header
        ' texts. The end state is always Details, whatever view the user had selected before.
        FileView1.ViewStyle = LogicNP.FileViewControl.ViewStyles.Details

        ' The page title is only kept in a field here, not assigned to a control, so whatever
        ' shows it reads m_strPageTitle after this method runs.
        m_strPageTitle = csLanguage.GetText("Info_Seite_Text", "")

        ' Neues Ribbonbar Menu

        RadRibbonBarCommandTab1.Text = csLanguage.GetText("Ribbonbar_TabItem_Start_Text", "")
        ' Each ribbon element gets its Text and ToolTipText from a pair of keys ending in _Text
        ' and _Tooltip, the pattern used for most of the ribbon below.
        RadRibbonBarCommandTab1.ToolTipText = csLanguage.GetText("Ribbonbar_TabItem_Start_Tooltip", "")
        RadRibbonBarCommandTab3.Text = csLanguage.GetText("Ribbonbar_TabItem_Profiles_Text", "")
        RadRibbonBarCommandTab3.ToolTipText = csLanguage.GetText("Ribbonbar_TabItem_Profiles_Tooltip", "")
        RadRibbonBarCommandTab4.Text = csLanguage.GetText("Ribbonbar_TabItem_Options_Text", "")
        RadRibbonBarCommandTab4.ToolTipText = csLanguage.GetText("Ribbonbar_TabItem_Options_Tooltip", "")

        RBChunk1.Text = csLanguage.GetText("Ribbonbar_Capture_Text", "")
        RBChunk1.ToolTipText = csLanguage.GetText("Ribbonbar_Capture_Tooltip", "")
        RBChunk2.Text = csLanguage.GetText("Ribbonbar_Document_Text", "")
        RBChunk2.ToolTipText = csLanguage.GetText("Ribbonbar_Document_Tooltip", "")
        RBChunk3.Text = csLanguage.GetText("Ribbonbar_Export_Text", "")
        RBChunk3.ToolTipText = csLanguage.GetText("Ribbonbar_Export_Tooltip", "")
        RBChunk4.Text = csLanguage.GetText("Ribbonbar_Images_Text", "")
        RBChunk4.ToolTipText = csLanguage.GetText("Ribbonbar_Images_Tooltip", "")

        ' The auto-crop toggle and RadRibbonBarChunk17 both take text and tooltip from the single
        ' key "Label_Auto-Zuschnitt_Text", so changing that entry changes all four strings.
        RTB_Autocrop.Text = csLanguage.GetText("Label_Auto-Zuschnitt_Text", "")
        RTB_Autocrop.ToolTipText = csLanguage.GetText("Label_Auto-Zuschnitt_Text", "")
        RadRibbonBarChunk17.Text = csLanguage.GetText("Label_Auto-Zuschnitt_Text", "")
        RadRibbonBarChunk17.ToolTipText = csLanguage.GetText("Label_Auto-Zuschnitt_Text", "")

        ' The snapshot button reuses the scan-button key "MPV_ScanButton_Text" for both its
        ' caption and its tooltip rather than a Ribbonbar_ pair.
        RB_Snapshot.Text = csLanguage.GetText("MPV_ScanButton_Text", "")
        RB_Snapshot.ToolTipText = csLanguage.GetText("MPV_ScanButton_Text", "")
        RTB_AutoSnapshot.Text = csLanguage.GetText("Ribbonbar_ToggleButton_AutoSnapshot_Text", "")
        RTB_AutoSnapshot.ToolTipText = csLanguage.GetText("Ribbonbar_ToggleButton_AutoSnapshot_Tooltip", "")

        RB_Save.Text = csLanguage.GetText("Ribbonbar_Button_Save_Text", "")
        RB_Save.ToolTipText = csLanguage.GetText("Ribbonbar_Button_Save_Tooltip", "")
        RB_Saveas.Text = csLanguage.GetText("Ribbonbar_Button_Saveas_Text", "")
        RB_Saveas.ToolTipText = csLanguage.GetText("Ribbonbar_Button_Saveas_Tooltip", "")
        RB_Autosave.Text = csLanguage.GetText("Ribbonbar_Button_Autosave_Text", "")
        RB_Autosave.ToolTipText = csLanguage.GetText("Ribbonbar_Button_Autosave_Tooltip", "")
        RB_CloseDoc.Text = csLanguage.GetText("Ribbonbar_Button_CloseDoc_Text", "")
        RB_CloseDoc.ToolTipText = csLanguage.GetText("Ribbonbar_Button_CloseDoc_Tooltip", "")

        ' The PDF and PDF-plus export buttons follow the same _Text/_Tooltip pairing as the save
        ' buttons above.
        RB_PDF.Text = csLanguage.GetText("Ribbonbar_Button_PDF_Text", "")
        RB_PDF.ToolTipText = csLanguage.GetText("Ribbonbar_Button_PDF_Tooltip", "")
        RB_PDFPlus.Text = csLanguage.GetText("Ribbonbar_Button_PDFPlus_Text", "")
        RB_PDFPlus.ToolTipText = csLanguage.GetText("Ribbonbar_Button_PDFPlus_Tooltip", "")

        RB_JPG.Text = csLanguage.GetText("Ribbonbar_Button_JPG_Text", "")
        RB_JPG.ToolTipText = csLanguage.GetText("Ribbonbar_Button_JPG_Tooltip", "")
        RB_Email.Text = csLanguage.GetText("Ribbonbar_Button_Email_Text", "")
        RB_Email.ToolTipText = csLanguage.GetText("Ribbonbar_Button_Email_Tooltip", "")
        RB_Print.Text = csLanguage.GetText("Ribbonbar_Button_Print_Text", "")
        RB_Print.ToolTipText = csLanguage.GetText("Ribbonbar_Button_Print_Tooltip", "")

        RB_OpenViewer.Text = csLanguage.GetText("Ribbonbar_Button_OpenViewer_Text", "")
        RB_OpenViewer.ToolTipText = csLanguage.GetText("Ribbonbar_Button_OpenViewer_Tooltip", "")

        RB_Cut.Text = csLanguage.GetText("Ribbonbar_Button_Cut_Text", "")
        RB_Cut.ToolTipText = csLanguage.GetText("Ribbonbar_Button_Cut_Tooltip", "")
        RB_Copy.Text = csLanguage.GetText("Ribbonbar_Button_Copy_Text", "")
        RB_Copy.ToolTipText = csLanguage.GetText("Ribbonbar_Button_Copy_Tooltip", "")
        RB_Paste.Text = csLanguage.GetText("Ribbonbar_Button_Paste_Text", "")
        RB_Paste.ToolTipText = csLanguage.GetText("Ribbonbar_Button_Paste_Tooltip", "")

        ' Chunks 8, 11 and 15 are the group captions for the standard, small and image profile
        ' buttons set just below.
        RadRibbonBarChunk8.Text = csLanguage.GetText("Ribbonbar_StandardProfiles_Text", "")
        RadRibbonBarChunk8.ToolTipText = csLanguage.GetText("Ribbonbar_StandardProfiles_Tooltip", "")
        RadRibbonBarChunk11.Text = csLanguage.GetText("Ribbonbar_SmallProfiles_Text", "")
        RadRibbonBarChunk11.ToolTipText = csLanguage.GetText("Ribbonbar_SmallProfiles_Tooltip", "")
        RadRibbonBarChunk15.Text = csLanguage.GetText("Ribbonbar_ImageProfiles_Text", "")
        RadRibbonBarChunk15.ToolTipText = csLanguage.GetText("Ribbonbar_ImageProfiles_Tooltip", "")

        ' Each profile button's key is built from colour mode (Color, Greyscale, BW) and size
        ' (Normal, Small, Image). Note that the control names use "Grey" and "BW" while the keys
        ' spell out "Greyscale".
        Profile_Color_normal.Text = csLanguage.GetText("Ribbonbar_Button_ProfileColorNormal_Text", "")
        Profile_Color_normal.ToolTipText = csLanguage.GetText("Ribbonbar_Button_ProfileColorNormal_Tooltip", "")
        Profile_Grey_Normal.Text = csLanguage.GetText("Ribbonbar_Button_ProfileGreyscaleNormal_Text", "")
        Profile_Grey_Normal.ToolTipText = csLanguage.GetText("Ribbonbar_Button_ProfileGreyscaleNormal_Tooltip", "")
        Profile_BW_normal.Text = csLanguage.GetText("Ribbonbar_Button_ProfileBWNormal_Text", "")
        Profile_BW_normal.ToolTipText = csLanguage.GetText("Ribbonbar_Button_ProfileBWNormal_Tooltip", "")

        Profile_Color_small.Text = csLanguage.GetText("Ribbonbar_Button_ProfileColorSmall_Text", "")
        Profile_Color_small.ToolTipText = csLanguage.GetText("Ribbonbar_Button_ProfileColorSmall_Tooltip", "")
        Profile_Grey_Small.Text = csLanguage.GetText("Ribbonbar_Button_ProfileGreyscaleSmall_Text", "")
        Profile_Grey_Small.ToolTipText = csLanguage.GetText("Ribbonbar_Button_ProfileGreyscaleSmall_Tooltip", "")
        Profile_BW_small.Text = csLanguage.GetText("Ribbonbar_Button_ProfileBWSmall_Text", "")
        Profile_BW_small.ToolTipText = csLanguage.GetText("Ribbonbar_Button_ProfileBWSmall_Tooltip", "")

        Profile_Color_Image.Text = csLanguage.GetText("Ribbonbar_Button_ProfileColorImage_Text", "")
        Profile_Color_Image.ToolTipText = csLanguage.GetText("Ribbonbar_Button_ProfileColorImage_Tooltip", "")

        RadRibbonBarChunk10.Text = csLanguage.GetText("Ribbonbar_View_Text", "")
        RadRibbonBarChunk10.ToolTipText = csLanguage.GetText("Ribbonbar_View_Tooltip", "")

        RadRibbonBarChunk3.Text = csLanguage.GetText("Ribbonbar_Settings_Text", "")
        RadRibbonBarChunk3.ToolTipText = csLanguage.GetText("Ribbonbar_Settings_Tooltip", "")
        RadRibbonBarChunk14.Text = csLanguage.GetText("Ribbonbar_Info_Text", "")
        RadRibbonBarChunk14.ToolTipText = csLanguage.GetText("Ribbonbar_Info_Tooltip", "")

        RB_GotToArchiveFolder.Text = csLanguage.GetText("Ribbonbar_Button_GotToArchiveFolder_Text", "")
        RB_GotToArchiveFolder.ToolTipText = csLanguage.GetText("Ribbonbar_Button_GotToArchiveFolder_Tooltip", "")
        RB_SetArchiveFolder.Text = csLanguage.GetText("Ribbonbar_Button_SetArchiveFolder_Text", "")
        RB_SetArchiveFolder.ToolTipText = csLanguage.GetText("Ribbonbar_Button_SetArchiveFolder_Tooltip", "")
        RB_SoftwareSettings.Text = csLanguage.GetText("Ribbonbar_Button_SoftwareSettings_Text", "")
        RB_SoftwareSettings.ToolTipText = csLanguage.GetText("Ribbonbar_Button_SoftwareSettings_Tooltip", "")
        RB_About.Text = csLanguage.GetText("Ribbonbar_Button_About_Text", "")
        RB_About.ToolTipText = csLanguage.GetText("Ribbonbar_Button_About_Tooltip", "")

        ' RadMenuItem1 passes an empty second argument to GetText, while items 2 to 4 pass English
        ' text such as "software update", so those menu entries carry their own fallback wording.
        RadMenuItem1.Text = csLanguage.GetText("Ribbonbar_ProgMenu_News_Text", "")
        RadMenuItem1.ToolTipText = csLanguage.GetText("Ribbonbar_ProgMenu_News_Tooltip", "")
        RadMenuItem2.Text = csLanguage.GetText("Ribbonbar_ProgMenu_Updates_Text", "software update")
        RadMenuItem2.ToolTipText = csLanguage.GetText("Ribbonbar_ProgMenu_Updates_Tooltip", "software update")
        RadMenuItem3.Text = csLanguage.GetText("Ribbonbar_ProgMenu_EndProgram_Text", "End program")
        RadMenuItem3.ToolTipText = csLanguage.GetText("Ribbonbar_ProgMenu_EndProgram_Tooltip", "End program")
        RadMenuItem4.Text = csLanguage.GetText("Ribbonbar_ProgMenu_TipOfTheDay_Text", "show tip of the day")
        RadMenuItem4.ToolTipText = csLanguage.GetText("Ribbonbar_ProgMenu_TipOfTheDay_Tooltip", "show tip of the day")

        ' The compact-mode toggle also passes an English fallback, "compact mode", for both text
        ' and tooltip.
        RTB_Kompaktmodus.Text = csLanguage.GetText("Ribbonbar_Button_CompactMode_Text", "compact mode")
        RTB_Kompaktmodus.ToolTipText = csLanguage.GetText("Ribbonbar_Button_CompactMode_Tooltip", "compact mode")
        ' RadRibbonBarChunk13 and RadButtonElement1 share the keys "Help_Text" and "Help_Tooltip",
        ' so both show identical wording.
        RadRibbonBarChunk13.Text = csLanguage.GetText("Help_Text", "")
        RadRibbonBarChunk13.ToolTipText = csLanguage.GetText("Help_Tooltip", "")
        RadButtonElement1.Text = csLanguage.GetText("Help_Text", "")
        RadButtonElement1.ToolTipText = csLanguage.GetText("Help_Tooltip", "")
        RB_Tutorial.Text = csLanguage.GetText("Tutorial_Text", "")
        RB_Tutorial.ToolTipText = csLanguage.GetText("Tutorial_Tooltip", "")

        RTB_TimeScan.Text = csLanguage.GetText("TimeScan_Text", "")
        RTB_TimeScan.ToolTipText = csLanguage.GetText("TimeScan_Tooltip", "")

        ' Clears only the local alias; gLanguage itself stays intact and is still used by
        ' SetRegMessage and the calls at the end of this method.
        csLanguage = Nothing

        ' Global Messagebox Language settings
        SetRegMessage("USB-Message_Text", "USB-Unplug")
        ' In the first call above, the token "USB-Message_Text" is stored under a different value
        ' name, "USB-Unplug". Every two-argument call from this line on passes the same string
        ' twice, which matches what the one-argument overload does.
        SetRegMessage("TWAIN_Colormode_Color", "TWAIN_Colormode_Color")
        SetRegMessage("Twain_Colormode_Greyscale", "Twain_Colormode_Greyscale")
        SetRegMessage("Twain_Colormode_BW", "Twain_Colormode_BW")
        SetRegMessage("Twain_lightprofile_0", "Twain_lightprofile_0")
        SetRegMessage("Twain_lightprofile_1", "Twain_lightprofile_1")
        SetRegMessage("Twain_Brightness_Auto_on", "Twain_Brightness_Auto_on")
        SetRegMessage("Twain_Brightness_Auto_off", "Twain_Brightness_Auto_off")
        SetRegMessage("Twain_smooth", "Twain_smooth")
        SetRegMessage("Twain_enhcontrast", "Twain_enhcontrast")
        SetRegMessage("Twain_nofilter", "Twain_nofilter")
        SetRegMessage("Twain_scan", "Twain_scan")
        SetRegMessage("Twain_resolution", "Twain_resolution")
        SetRegMessage("Twain_resolution100", "Twain_resolution100")
        SetRegMessage("Twain_resolution200", "Twain_resolution200")
        SetRegMessage("Twain_resolution300", "Twain_resolution300")
        SetRegMessage("Twain_resolution400", "Twain_resolution400")
        SetRegMessage("Twain_Laseron", "Twain_Laseron")
        SetRegMessage("Twain_Laseroff", "Twain_Laseroff")
        SetRegMessage("Twain_AutoCropOn", "Twain_AutoCropOn")
        SetRegMessage("Twain_AutoCropOff", "Twain_AutoCropOff")

        ' From here on the one-argument overload is used, so the registry value name equals the
        ' language token. For example, "SCMenuOCX1" is written as value "SCMenuOCX1".
        SetRegMessage("SCMenuOCX1")       'Menü Presets
        SetRegMessage("SCMenuOCX2")       'Menü Colormode
        SetRegMessage("SCMenuOCX3")       'Menü Options

        SetRegMessage("SCMenuOCX1sub1")         'Option Normal (Presets)
        SetRegMessage("SCMenuOCX1sub2")         'Option Small (Presets)
        SetRegMessage("SCMenuOCX1sub3")         'Option Quality (Presets)
        SetRegMessage("SCMenuOCX1sub4")         'Option High (Presets)
        SetRegMessage("SCMenuOCX1sub5")         'Option A4 Color (Presets)
        SetRegMessage("SCMenuOCX1sub6")         'Option A4 Binary (Presets)
        SetRegMessage("SCMenuOCX1sub7")         'Option Camera File (Presets)

        SetRegMessage("SCMenuOCX2sub1")         'Option Color (Colormode)
        SetRegMessage("SCMenuOCX2sub2")         'Option Grayscale (Colormode)
        SetRegMessage("SCMenuOCX2sub3")         'Option Binary (Colormode)
        SetRegMessage("SCMenuOCX2sub4")         'Option Image (Colormode)
        SetRegMessage("SCMenuOCX2sub5")         'Option Multi-Image (Colormode)
        SetRegMessage("SCMenuOCX2sub6")         'Option Raw (Colormode)

        SetRegMessage("SCMenuOCX3sub1")         'Option AutoCrop (Options)
        SetRegMessage("SCMenuOCX3sub2")         'Option AutoSnapshot (Options)
        SetRegMessage("SCMenuOCX3sub3")         'Option Highspeed (Options)
        SetRegMessage("SCMenuOCX3sub4")         'Option Brightness Auto (Options)
        SetRegMessage("SCMenuOCX3sub4a")        'Option Auto Contrast (Options)
        SetRegMessage("SCMenuOCX3sub6")         'Option Laser (Options)

        ' Four consecutive tokens, 1 to 4, hold slider tooltip texts. The numbering continues with
        ' two-digit suffixes such as 61, 62 and 71, which are separate keys rather than
        ' sub-indices.
        SetRegMessage("SCMenu2OCX1")         'Preset Slider Tooltips
        SetRegMessage("SCMenu2OCX2")
        SetRegMessage("SCMenu2OCX3")
        SetRegMessage("SCMenu2OCX4")

        SetRegMessage("SCMenu2OCX5")         'Scan-Folder Label-Text
        SetRegMessage("SCMenu2OCX6")         'Colormode Label-Text
        SetRegMessage("SCMenu2OCX61")        'Colormode Slider Tooltips
        SetRegMessage("SCMenu2OCX62")
        SetRegMessage("SCMenu2OCX63")
        SetRegMessage("SCMenu2OCX64")
        SetRegMessage("SCMenu2OCX6i")
        SetRegMessage("SCMenu2OCX7")         'AutoCrop
        SetRegMessage("SCMenu2OCX8")         'Resolution
        SetRegMessage("SCMenu2OCX11")        'Lightprofile 0
        SetRegMessage("SCMenu2OCX12")        'Lightprofile 1
        SetRegMessage("SCMenu2OCX13")        'Lightprofile Amplifier 15+18
        SetRegMessage("SCMenu2OCX21")        'Brightness Auto
        SetRegMessage("SCMenu2OCX22")        'Brightness Manual
        SetRegMessage("SCMenu2OCX23")        'Brightness Manual Slider Tooltip
        SetRegMessage("SCMenu2OCX24")        'Brightness Exposuretime Slider Tooltip
        SetRegMessage("SCMenu2OCX31")        'Smooth Filter
        SetRegMessage("SCMenu2OCX32")        'Enhance Contrast
        SetRegMessage("SCMenu2OCX41")        'Laser Off
        SetRegMessage("SCMenu2OCX42")        'laser Auto
        SetRegMessage("SCMenu2OCX71")        'AutoCrop On
        SetRegMessage("SCMenu2OCX72")        'AutoCrop Off
        SetRegMessage("SCMenu2OCX73")        'AutoCrop Extended
        SetRegMessage("SCMenu2OCX74")        'Capture Buttons Tooltip
        SetRegMessage("SCMenu2OCX81")        '1. Column Resolution
        SetRegMessage("SCMenu2OCX82")        '2. Column Resolution
        SetRegMessage("SCMenu2OCX83")        '3 Column Resolution

        ' Runs only after all registry messages above have been written. New SetRegMessage calls
        ' belong above this point to be in place before the camera control reloads.
        CamControl1.ReloadLanguage()
        ' Passes the whole language dictionary rather than single texts, so this control resolves
        ' its own keys from the same data as gLanguage.
        VelmeVia1.SetLanguage(gLanguage.m_LanguageDictionary, True)
        ' The intro help object may not exist yet; the guard keeps the language name from being
        ' written to a missing instance.
        If Not m_IntroHelp Is Nothing Then
            m_IntroHelp.m_strLanguage = gLanguage.GetCurrentLanguageName
        End If

        ' Restores the cursor set to wait at the start of the method.
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Stores the text of a language token as a message of the camera menu (value strKey under
    ''' sceye_messages). An empty translation leaves the stored value in place.
    ''' </summary>
    Private Sub SetRegMessage(ByVal strLngToken As String, ByVal strKey As String)
        ' Looks up the token with an empty second argument, so the length check below decides
        ' whether anything is written.
        Dim strMsg As String = gLanguage.GetText(strLngToken, "")
        ' With an empty translation, nothing is written, so the registry keeps whatever value it
        ' held before. If a token is deleted from the language data, the camera menu keeps showing
        ' the last stored text.
        If strMsg.Length <> 0 Then
            ' A new registry helper is created for each message, so one SetLanguage run creates
            ' one instance per non-empty message.
            Dim oRegistry As New ClsRegistry
            ' All messages go to the same key under HKCU, so they are per user, and each call
            ' overwrites the single value named strKey.
            oRegistry.WriteStrValue("HKCU\Software\Telratro\sceye5\sceye_messages", strKey, strMsg, True)
        End If
    End Sub

    ''' <summary>
    ''' Convenience overload for the common case where the registry value name equals the language
    ''' token.
    ''' </summary>
    Private Sub SetRegMessage(ByVal strLngToken As String)
        SetRegMessage(strLngToken, strLngToken)
    End Sub

    Private Sub ShowTutorialAndTipps()
    End Sub

    Private Sub ShowTutorial()

    End Sub

    Private Sub InitWebService()

    End Sub

    Private Sub ShowTippOfTheDay()

    End Sub
#End Region

#Region "SnapshotTask"

    ''' <summary>
    ''' Queues one snapshot request. The list is shared, so both the count check and the Add run
    ''' inside the same lock; any other code touching m_lstSnapshotTasks must lock
    ''' m_objSyncLock_SnapshotList too, or a task could be added past the cap.
    ''' </summary>
    Private Sub AddSnapshotTask()
        SyncLock m_objSyncLock_SnapshotList
            ' Caps the queue at two entries. With 0 or 1 pending, a task is added; with 2 pending,
            ' the call returns without adding. For example, three calls in a row with nothing
            ' consumed leave exactly two tasks.
            If m_lstSnapshotTasks.Count < 2 Then
                Dim sst As SnapshotTask
                sst = New SnapshotTask
                ' Every task queued here gets the same fixed InsertPos and SnapshotType values, so
                ' the two queued entries are indistinguishable.
                sst.InsertPos = -1
                sst.SnapshotType = 1
                m_lstSnapshotTasks.Add(sst)
            End If
        End SyncLock
    End Sub

#End Region

End Class

' Handles images that arrive from a capture, builds their thumbnails or TIFF copies, and can show
' them in a short-lived preview window; it also loads the UI language, sets up the form's startup
' state, and manages "#n#" counters in file names. Both ImageReady methods resolve up to three
' file names with GetTwoPagesFilenames and then take one of two paths. TIFF input is thumbnailed
' or copied, and JPEG input is converted to TIFF and then deleted. The preview is closed by
' DisablePreview, either from m_FrmPreviewCloseTimer or before a new preview opens. The
' constructor must call ReadRegistryAndInitValues and InitLanguage before ProcessCommandLineArgs
' and SwitchGUI.
Imports Atalasoft.Imaging
Imports Atalasoft.Imaging.Codec
Imports Atalasoft.Imaging.ImageProcessing
Imports Atalasoft.Imaging.WinControls
Imports InterOpWIAAutoScan
Imports Microsoft.Win32
Imports VelriVel.Telratro
Imports sceye_menucam2
Imports VelriVel.Globals
Imports DalriDex.ProgressBarList
Imports Telerik.WinControls
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.UI
Imports System.IO
Imports sceye_menu
Imports System.Threading
Imports Atalasoft
Imports Atalasoft.Imaging.Printing
Imports System.ServiceProcess

Partial Public Class Form1
   Inherits Form

   ''' <summary>
   ''' Handles a direct snapshot. When the file named by strFilename is missing, the second and
   ''' third names from GetTwoPagesFilenames are processed in its place.
   ''' </summary>
   Private Sub ImageReadyDirectSnapshot(ByVal strFilename As String, Optional ByVal bWithRefreshTimer As Boolean = True)
      Dim Timerstop = New Stopwatch
      Dim strImage1Filename As String
      Dim strImage2Filename As String
      Dim strImage3Filename As String
      Timerstop.Start()

      strImage1Filename = strFilename
      strImage2Filename = ""
      strImage3Filename = ""
      GetTwoPagesFilenames(strImage1Filename, strImage2Filename, strImage3Filename)


      ' TIFF input only gets a reduced thumbnail in m_strTempFolder_Thumbs, and the source files
      ' are kept; any failure during thumbnailing is swallowed.
      If strImage1Filename.ToLower.EndsWith(".tif") Then
         Try
            Dim myResample As New ResampleCommand
            Dim mytf_jpg As New TiffEncoder(TiffCompression.JpegCompression)


            If File.Exists(strFilename) Then
               Using myImage As New AtalaImage(strImage1Filename)
                  ' The image is scaled down so its larger side is at most 460 pixels, for example
                  ' a 2480x3508 page becomes about 325x460, and the result is saved as a
                  ' JPEG-compressed TIFF.
                  myResample.MaxSize = 460
                  Dim myResult As ImageResults = myResample.Apply(myImage)
                  myResult.Image.Save(m_strTempFolder_Thumbs & GetFilenameOnly(strImage1Filename, True), mytf_jpg, Nothing)
                  ' The resample result may be a new image or the source itself, and only a new
                  ' one is disposed here, because the Using block already disposes the source.
                  If myResult.Image IsNot myImage Then myResult.Image.Dispose()
               End Using
            Else
               Using myImage As New AtalaImage(strImage2Filename)
                  myResample.MaxSize = 460
                  Dim myResult As ImageResults = myResample.Apply(myImage)
                  myResult.Image.Save(m_strTempFolder_Thumbs & GetFilenameOnly(strImage2Filename, True), mytf_jpg, Nothing)
                  If myResult.Image IsNot myImage Then myResult.Image.Dispose()
               End Using

               Using myImage As New AtalaImage(strImage3Filename)
                  myResample.MaxSize = 460
                  Dim myResult As ImageResults = myResample.Apply(myImage)
                  myResult.Image.Save(m_strTempFolder_Thumbs & GetFilenameOnly(strImage3Filename, True), mytf_jpg, Nothing)
                  If myResult.Image IsNot myImage Then myResult.Image.Dispose()
               End Using
            End If

            mytf_jpg = Nothing

         Catch ex As Exception
         End Try
      Else
         If File.Exists(strImage1Filename) = True Then
            ' Any existing TIFF with the target name is removed first, so SaveToTif writes to a
            ' path where no file exists.
            If File.Exists(strImage1Filename.Replace(".jpg", ".tif")) Then
               File.Delete(strImage1Filename.Replace(".jpg", ".tif"))
            End If
            SaveToTif(1, strImage1Filename, strImage1Filename.Replace(".jpg", ".tif"), True)
         Else
            If File.Exists(strImage2Filename.Replace(".jpg", ".tif")) Then
               File.Delete(strImage2Filename.Replace(".jpg", ".tif"))
            End If
            SaveToTif(1, strImage2Filename, strImage2Filename.Replace(".jpg", ".tif"), True)

            If File.Exists(strImage3Filename.Replace(".jpg", ".tif")) Then
               File.Delete(strImage3Filename.Replace(".jpg", ".tif"))
            End If
            SaveToTif(1, strImage3Filename, strImage3Filename.Replace(".jpg", ".tif"), True)
         End If

         ' The JPEG sources are removed only after all conversions are done, and any error while
         ' deleting is ignored.
         Try
            If File.Exists(strImage1Filename) Then
               File.Delete(strImage1Filename)
            End If
            If File.Exists(strImage2Filename) Then
               File.Delete(strImage2Filename)
            End If
            If File.Exists(strImage3Filename) Then
               File.Delete(strImage3Filename)
            End If
         Catch ex As Exception
         End Try

         ' The name is switched to the converted TIFF so that the preview below loads the new file
         ' and not the deleted JPEG.
         strFilename = strFilename.Replace(".jpg", ".tif")
      End If

      ' A preview is shown only if the preview option is on and the resolved file exists. Any
      ' earlier preview is closed first, so at most one is open.
      If File.Exists(strFilename) = True And m_bPreview = True Then
         DisablePreview()
         m_frmPreview = New FrmPreview
         Using myImage As New AtalaImage(strFilename)
            ' The viewer gets a clone so the source can be disposed at End Using, which releases
            ' the file; DisablePreview later disposes the clone.
            m_frmPreview.ImageViewer1.Image = myImage.Clone
         End Using
         m_frmPreview.Height = Me.Height - 40
         ' Width follows the A4 ratio of 210 to 297 based on the form height. For a form 1000
         ' high, the preview is 960 high and 1000*210/297 ≈ 707 wide, and it is centred
         ' horizontally 20 pixels below the form's top.
         m_frmPreview.Width = (Me.Height * 210 / 297)
         m_frmPreview.Location = New Point(Me.Left + (Me.Width - m_frmPreview.Width) / 2, Me.Top + 20)
         ' Docking is reset to None before Fill so the viewer is laid out again at the new window
         ' size.
         m_frmPreview.ImageViewer1.Dock = DockStyle.None
         m_frmPreview.ImageViewer1.Dock = DockStyle.Fill
         m_frmPreview.ImageViewer1.AutoZoom = AutoZoomMode.BestFit
         m_frmPreview.Show()
         ' The preview is closed automatically after the timer interval of 4000 ms.
         m_FrmPreviewCloseTimer.Enabled = True
      End If

      Timerstop.Stop()

      If bWithRefreshTimer = True Then
         m_tmrRefreshTimer.Enabled = True
      End If
   End Sub

   ''' <summary>
   ''' Works like ImageReadyDirectSnapshot but for page-buffer mode. TIFF input is copied unchanged,
   ''' with overwrite, into m_strPageTempFolder_Thumbs. Each JPEG is deleted right after its own
   ''' conversion, and each arriving page restarts the page timeout.
   ''' </summary>
   Private Sub ImageReadyPageSnapshot(ByVal strFilename As String, Optional ByVal bWithRefreshTimer As Boolean = True)
      Dim Timerstop = New Stopwatch
      Dim strImage1Filename As String
      Dim strImage2Filename As String
      Dim strImage3Filename As String
      Timerstop.Start()

      strImage1Filename = strFilename
      strImage2Filename = ""
      strImage3Filename = ""
      GetTwoPagesFilenames(strImage1Filename, strImage2Filename, strImage3Filename)


      If strImage1Filename.ToLower.EndsWith(".tif") Then
         Try
            If File.Exists(strFilename) Then
               File.Copy(strImage1Filename, m_strPageTempFolder_Thumbs & GetFilenameOnly(strImage1Filename, True), True)
            Else
               File.Copy(strImage2Filename, m_strPageTempFolder_Thumbs & GetFilenameOnly(strImage2Filename, True), True)
               File.Copy(strImage3Filename, m_strPageTempFolder_Thumbs & GetFilenameOnly(strImage3Filename, True), True)

            End If


         Catch ex As Exception
         End Try
      Else
         If File.Exists(strImage1Filename) = True Then
            If File.Exists(strImage1Filename.Replace(".jpg", ".tif")) Then
               File.Delete(strImage1Filename.Replace(".jpg", ".tif"))
            End If
            SaveToTif(1, strImage1Filename, strImage1Filename.Replace(".jpg", ".tif"), True)
            ' Each delete has its own Try, so a file that cannot be deleted does not stop the
            ' other pages from being converted.
            Try
               File.Delete(strImage1Filename)
            Catch ex As Exception
            End Try
            strFilename = strFilename.Replace(".jpg", ".tif")
         Else
            If File.Exists(strImage2Filename.Replace(".jpg", ".tif")) Then
               File.Delete(strImage2Filename.Replace(".jpg", ".tif"))
            End If
            SaveToTif(1, strImage2Filename, strImage2Filename.Replace(".jpg", ".tif"), True)

            Try
               File.Delete(strImage2Filename)
            Catch ex As Exception
            End Try

            If File.Exists(strImage3Filename.Replace(".jpg", ".tif")) Then
               File.Delete(strImage3Filename.Replace(".jpg", ".tif"))
            End If
            SaveToTif(1, strImage3Filename, strImage3Filename.Replace(".jpg", ".tif"), True)
            Try
               File.Delete(strImage3Filename)
            Catch ex As Exception
            End Try
            strFilename = strFilename.Replace(".jpg", ".tif")
         End If
      End If

      If File.Exists(strFilename) = True And m_bPreview = True Then
         DisablePreview()
         m_frmPreview = New FrmPreview
         Using myImage As New AtalaImage(strFilename)
            m_frmPreview.ImageViewer1.Image = myImage.Clone
         End Using
         m_frmPreview.Height = Me.Height - 40
         m_frmPreview.Width = (Me.Height * 210 / 297)
         m_frmPreview.Location = New Point(Me.Left + (Me.Width - m_frmPreview.Width) / 2, Me.Top + 20)
         m_frmPreview.ImageViewer1.Dock = DockStyle.None
         m_frmPreview.ImageViewer1.Dock = DockStyle.Fill
         m_frmPreview.ImageViewer1.AutoZoom = AutoZoomMode.BestFit
         m_frmPreview.Show()
         m_FrmPreviewCloseTimer.Enabled = True
      End If

      Timerstop.Stop()

      ' The thumbnail offset is 10 pixels while the vertical scrollbar is showing and 15 pixels
      ' otherwise.
      If PageBufferThumb.VerticalScroll.Visible = True Then
         PageBufferThumb.ThumbnailOffset = New Point(10, 0)
      Else
         PageBufferThumb.ThumbnailOffset = New Point(15, 0)
      End If
      ' Each page that arrives starts the wait for the next one anew.
      RestartPageTimeout()

      ' Callers can pass False to skip starting the 100 ms refresh timer.
      If bWithRefreshTimer = True Then
         m_tmrRefreshTimer.Enabled = True
      End If
   End Sub

   Private Sub CheckTipOfTheDay()

   End Sub

   Private Sub ShowTippOfTheDay()

   End Sub

   ''' <summary>
   ''' The language name is read from the registry, with "German" as the default, and language data
   ''' is loaded from the application directory. Control texts and tooltips are then set, translated
   ''' messages are copied into the registry, and the camera control reloads its own texts.
   ''' </summary>
   Public Sub InitLanguage()
      Dim myReg As New ClsRegistry("Software\Telratro\sceye5\alririo")
      Dim strValue As String = myReg.GetStrValue("Language", "Value", "German", False)
      m_clsLanguage = New ClsLanguage(My.Application.Info.DirectoryPath)
      m_clsLanguage.LoadLanguage(strValue)

      With m_clsLanguage
         RadRibbonBar1.Text = "velriVel 5th"

         SetLanguageTextAndToolTipText(RadRibbonBarCommandTab1, "SBE_Tab_Start")
         SetLanguageTextAndToolTipText(RadRibbonBarCommandTab2, "SBE_Tab_Settings")
         SetLanguageTextAndToolTipText(Group_Capture, "SBE_Group_Capture")
         SetLanguageTextAndToolTipText(Group_Filename, "SBE_Group_Filename")
         SetLanguageTextAndToolTipText(Group_DocStack, "SBE_Group_DocStack")
         SetLanguageTextAndToolTipText(Group_Licence, "SBE_Group_Licence")
         SetLanguageTextAndToolTipText(Group_Twain, "SBE_Group_Twain")

         SetLanguageTextAndToolTipText(RButton_Dateiname, "SBE_Button_Filename")
         SetLanguageTextAndToolTipText(RButton_DeletePages, "SBE_Button_DeletePages")
         SetLanguageTextAndToolTipText(RButton_Email, "SBE_Button_Email")
         SetLanguageTextAndToolTipText(RButton_Licence, "SBE_Button_Licence_registered")
         ' Both licence tokens are applied to the same button, so the text for the second one
         ' stays in place.
         SetLanguageTextAndToolTipText(RButton_Licence, "SBE_Button_Licence_unregistered")
         SetLanguageTextAndToolTipText(RButton_MergePages, "SBE_Button_MergePages")
         SetLanguageTextAndToolTipText(RButton_MoveFiles, "SBE_Button_MoveFiles")
         SetLanguageTextAndToolTipText(RButton_Scan, "SBE_Button_Scan")
         SetLanguageTextAndToolTipText(RButton_Twain, "SBE_Button_Twain")
         SetLanguageTextAndToolTipText(RButton_View, "SBE_Button_View")

         SetLanguageTextAndToolTipText(RTButton_AlwaysA4, "SBE_TButton_AlwaysA4")
         SetLanguageTextAndToolTipText(RTButton_InsertBarcodeSeparatorPage, "SBE_TButton_InsertBarcodeSeparatorPage")
         SetLanguageTextAndToolTipText(RTButton_Preview, "SBE_TButton_Preview")
         SetLanguageTextAndToolTipText(RTButton_Sound, "SBE_TButton_Sound")
         SetLanguageTextAndToolTipText(RTButton_UseLandatorViewer, "SBE_TButton_UseSceyeViewer")

         SetLanguageTextAndToolTipText(RB_AdjustTimeSettings, "Ribbonbar_Button_SoftwareSettings")
         SetLanguageTextAndToolTipText(Group_Settings_TimeSettings, "Ribbonbar_Settings")
         SetLanguageTextAndToolTipText(RadRibbonBarChunk5, "SBE_Ribbonbar_Options")

         SetLanguageTextAndToolTipText(RTButton_Autocapture, "SBE_TButton_Autocapture2")
         SetLanguageTextAndToolTipText(RTButton_MultiPageAssistent, "SBE_TButton_MultiPageAssistant2")
         SetLanguageTextAndToolTipText(RTButton_AutoExport, "SBE_TButton_AutoExport")
         RCombo_AutoExportProfile.Text = .GetText("SBE_COMBO_AutoExportProfile_Text", "")
         RCombo_AutoExportProfile.ToolTipText = .GetText("SBE_COMBO_AutoExportProfile_Tooltip", "")
         .GetText("SBE_AutoExportProfile_AddProfile_Text", "")

         SetLanguageTextAndToolTipText(Group_Help, "Help")
         SetLanguageTextAndToolTipText(RB_Help, "Help")

         ' This is the only entry here with a non-empty fallback, so the rename item still has
         ' text when the token is missing.
         CtxMenu_RenameFile.Text = .GetText("SBE_CtxMenuRenameFile_Text", "Datei umbenennen")
         CtxMenu_MergePages.Text = .GetText("SBE_CtxMenuMergePages_Text", "")
         CtxMenu_SplitPages.Text = .GetText("SBE_CtxMenuSplitPages_Text", "")
         CtxMenu_CloseBuffer.Text = .GetText("SBE_CtxMenuCloseBuffer_Text", "")

         Label1.Text = .GetText("SBE_BufferTitle_Text", "")

      End With

      ' The two-argument form stores the translation under a registry value name that differs from
      ' the language token.
      SetRegMessage("USB-Message_Text", "USB-Unplug")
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
      SetRegMessage("Twain_Laseron", "Twain_Laseron")
      SetRegMessage("Twain_Laseroff", "Twain_Laseroff")
      SetRegMessage("Twain_AutoCropOn", "Twain_AutoCropOn")
      SetRegMessage("Twain_AutoCropOff", "Twain_AutoCropOff")

      ' The single-argument form uses the token itself as the registry value name.
      SetRegMessage("SCMenuOCX1")
      SetRegMessage("SCMenuOCX2")
      SetRegMessage("SCMenuOCX3")
      SetRegMessage("SCMenuOCX1sub1")
      SetRegMessage("SCMenuOCX1sub2")
      SetRegMessage("SCMenuOCX1sub3")
      SetRegMessage("SCMenuOCX1sub4")
      SetRegMessage("SCMenuOCX1sub5")
      SetRegMessage("SCMenuOCX1sub6")
      SetRegMessage("SCMenuOCX2sub1")
      SetRegMessage("SCMenuOCX2sub2")
      SetRegMessage("SCMenuOCX2sub3")
      SetRegMessage("SCMenuOCX2sub4")
      SetRegMessage("SCMenuOCX2sub5")
      SetRegMessage("SCMenuOCX2sub6")
      SetRegMessage("SCMenuOCX3sub1")
      SetRegMessage("SCMenuOCX3sub2")
      SetRegMessage("SCMenuOCX3sub3")
      SetRegMessage("SCMenuOCX3sub4")

      CamControl1.ReloadLanguage()

   End Sub

   ''' <summary>
   ''' Writes the translated text to the messages key under strKey. An empty translation writes
   ''' nothing, so any value already stored stays unchanged.
   ''' </summary>
   Private Sub SetRegMessage(ByVal strLngToken As String, ByVal strKey As String)
      Dim strMsg As String
      Dim strPath As String
      strPath = "HKCU\Software\Telratro\sceye5\sceye_messages"
      strMsg = m_clsLanguage.GetText(strLngToken, "")
      If strMsg.Length <> 0 Then
         m_clsRegistry.WriteStrValue(strPath, strKey, strMsg, True)
      End If
   End Sub

   Private Sub SetRegMessage(ByVal strLngToken As String)
      SetRegMessage(strLngToken, strLngToken)
   End Sub

   ''' <summary>
   ''' Late-bound on Object, so any control with Text and ToolTipText properties works; a control
   ''' without them fails at run time. The token gets the suffixes "_Text" and "_Tooltip", and a
   ''' missing translation yields the empty fallback.
   ''' </summary>
   Private Sub SetLanguageTextAndToolTipText(ByRef aObject As Object, ByVal strLngToken As String)
      aObject.text = m_clsLanguage.GetText(strLngToken & "_Text", "")
      aObject.tooltiptext = m_clsLanguage.GetText(strLngToken & "_Tooltip", "")
   End Sub

   ''' <summary>
   ''' Row data kept for the export progress list.
   ''' </summary>
   Private m_DataColl As New List(Of DalriDex.ProgressBarList.RowData)

   ''' <summary>
   ''' Sets the order of startup. Registry values and the language are loaded first, then the
   ''' auto-feed defaults are set, and the command line is parsed after that so it can override
   ''' those defaults. Only then is the GUI switched.
   ''' </summary>
   Public Sub New()

      InitializeComponent()

      m_frmExportProgressbarList = Nothing

      Dim iHResolution As Integer = 0
      Dim iVResolution As Integer = 0
      Dim bSuccess As Boolean

      ' The font shrinks as the reported resolution grows, for example 120 in both directions
      ' gives 7 pt. If the call fails, the designer font is kept.
      bSuccess = Win32Api.GetScreenResolution(iHResolution, iVResolution)

      If bSuccess = True Then
         If iHResolution > 144 And iVResolution > 144 Then
            Me.Font = New Font("Microsoft Sans Serif", 5)
         ElseIf iHResolution > 120 And iVResolution > 120 Then
            Me.Font = New Font("Microsoft Sans Serif", 6)
         ElseIf iHResolution > 96 And iVResolution > 96 Then
            Me.Font = New Font("Microsoft Sans Serif", 7)
         ElseIf iHResolution > 75 And iVResolution > 75 Then
            Me.Font = New Font("Microsoft Sans Serif", 8)
         Else
            Me.Font = New Font("Microsoft Sans Serif", 9)
         End If
      End If


      ' On first start the settings value is written as the decimal string "262144". A failure to
      ' create the key is ignored, and the key is closed only if it was opened or created.
      If CheckFirstStart(False) = True Then
         ' Registry key names are case-insensitive, so "VelriVel" here and "velriVel"
         ' below address the same key.
         Dim k As RegistryKey = _
              Registry.CurrentUser.OpenSubKey("Software\Telratro\Sceye5\sceye_menu\VelriVel", True)
         If k Is Nothing Then
            Try
               k = Registry.CurrentUser.CreateSubKey("Software\Telratro\Sceye5\sceye_menu\velriVel")
            Catch ex As Exception

            End Try
         End If
         If k IsNot Nothing Then  'finally write and close
            'SettingsBitArray
            k.SetValue("SettingsBitArray", CStr(&H40000))
            k.Close()
         End If
      End If


      ReadRegistryAndInitValues()
      InitLanguage()

      m_bAutoFeedGUI = False
      m_bAutoFeedLaserSet = False
      ' Defaults for auto-feed mode; ProcessCommandLineArgs runs afterwards and may change them.
      m_iAutoFeedColorMode = 3
      m_iAutoFeedDPI = 300
      m_bAutoFeedInsertBarCodePage = True
      m_bAutoFeedCloseAppWithTransfer = False
      m_bAutoFeedColorModeSet = False
      m_bAutoFeedResolutionSet = False

      m_iDefaultCompression = 10
      ' The extra save parameter is the compression plus 64, so 10 gives 74.
      m_iSaveAddParam = m_iDefaultCompression + 64

      m_FrmPreviewCloseTimer = New System.Windows.Forms.Timer
      m_FrmPreviewCloseTimer.Interval = 4000

      m_bPageSnapshotMode = False

      Label1.BackColor = Color.FromArgb(255, 200, 200, 200)

      ' The counts and sizes start at -1, a value that no real file count or folder size can have.
      m_iPageFolderFileCount = -1
      m_iPageFolderFolderSize = -1
      m_iFolderFileCount = -1
      m_iFolderFolderSize = -1

      m_tmrRefreshTimer = New System.Windows.Forms.Timer
      m_tmrRefreshTimer.Interval = 100


      RTButton_MultiPageAssistent.ToggleState = ToggleState.Off


      ' The flag is reset right before parsing, so only the command line can turn on the auto-feed
      ' GUI and its 500 ms keep-alive timer.
      m_bAutoFeedGUI = False
      ProcessCommandLineArgs()

      If m_bAutoFeedGUI Then
         m_tmrTWAINKeepAlive = New System.Windows.Forms.Timer
         m_tmrTWAINKeepAlive.Interval = 500
         m_tmrTWAINKeepAlive.Enabled = True
      End If
      SwitchGUI()

      m_frmHinweisDialog = Nothing
      SetProgData_DBService()
   End Sub

   ''' <summary>
   ''' Keeps the export progress list docked at the lower left of the form, just above the status
   ''' strip, after each resize.
   ''' </summary>
   Private Sub Form1_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
      m_frmExportProgressbarList.Location = New Point(Me.Left + StatusStrip1.Left + 3, _
                                                      Me.Top + Me.Height - m_frmExportProgressbarList.Height - StatusStrip1.Height - 2)
   End Sub

   ''' <summary>
   ''' The first modal message must be closed before the calibration call runs, and the second
   ''' message follows once that call returns.
   ''' </summary>
   Private Sub DoWhiteCalibration()
      Dim strTitle As String
      Dim strText1 As String
      Dim strText2 As String

      strTitle = m_clsLanguage.GetText("SBE_WhiteCalibrationTitle_Text", "")
      strText1 = m_clsLanguage.GetText("SBE_WhiteCalibration1_Text", "")
      strText2 = m_clsLanguage.GetText("SBE_WhiteCalibration2_Text", "")

      MsgBox(strText1, vbOKOnly, strTitle)
      CamControl1.SetSpecialFeatures(7, 0)
      MsgBox(strText2, vbOKOnly, strTitle)

   End Sub

   Private Sub m_FrmPreviewCloseTimer_Tick(ByVal sender As Object, _
                                                  ByVal e As System.EventArgs) Handles m_FrmPreviewCloseTimer.Tick
      DisablePreview()
   End Sub

   ''' <summary>
   ''' Stops the close timer first so it cannot fire again. It then disposes the cloned image before
   ''' closing the form, and does nothing if no preview is open.
   ''' </summary>
   Private Sub DisablePreview()

      m_FrmPreviewCloseTimer.Enabled = False
      If m_frmPreview IsNot Nothing Then
         If m_frmPreview.ImageViewer1.Image IsNot Nothing Then
            m_frmPreview.ImageViewer1.Image.Dispose()
            m_frmPreview.ImageViewer1.Image = Nothing
         End If
         m_frmPreview.Close()
         m_frmPreview = Nothing
      End If
   End Sub

   ''' <summary>
   ''' True when the name holds a non-negative number between its first and last '#'.
   ''' </summary>
   Private Function CheckDateiNameWithHashes(ByVal strDateiName As String) As Boolean
      Dim bValue As Boolean
      bValue = False
      If GetDateiNameIndex(strDateiName) >= 0 Then bValue = True
      Return bValue
   End Function

   ''' <summary>
   ''' Returns the number between the first and last '#', or -1. For example "Scan_#007#" gives 7. A
   ''' single '#', "##" (empty text), non-numeric text or a negative value such as "#-3#" all give
   ''' -1, because any conversion error is caught.
   ''' </summary>
   Private Function GetDateiNameIndex(ByVal strDateiName As String) As Integer
      Dim iValue As Integer
      Dim strValue As String
      Dim iIndex1 As Integer
      Dim iIndex2 As Integer
      Dim iFileNoValue As Integer
      iValue = -1
      If strDateiName.Trim.Length > 0 Then
         iIndex1 = strDateiName.IndexOf("#")
         iIndex2 = strDateiName.LastIndexOf("#")
         ' The first and last positions must differ, otherwise there is no pair of '#' characters.
         If iIndex1 >= 0 And iIndex2 >= 0 AndAlso iIndex1 <> iIndex2 Then
            strValue = ""
            Try
               strValue = strDateiName.Substring(iIndex1 + 1, iIndex2 - iIndex1 - 1)
            Catch

            End Try
            iFileNoValue = -1
            Try
               iFileNoValue = CInt(strValue)
            Catch ex As Exception
            End Try
            If iFileNoValue >= 0 Then
               iValue = iFileNoValue
            End If
         End If
      End If
      Return iValue
   End Function

   ''' <summary>
   ''' Replaces the "#n#" counter with n+1, zero-padded to the original digit count, so "Scan_#007#"
   ''' becomes "Scan_#008#". Returns an empty string when the name has no valid counter.
   ''' </summary>
   Private Function IncrementDateiName(ByVal strDateiname As String) As String
      Dim strValue As String
      Dim strNewValue As String
      Dim strSuchWort As String
      Dim iIndex1 As Integer
      Dim iIndex2 As Integer

      strValue = ""
      If GetDateiNameIndex(strDateiname) >= 0 Then
         iIndex1 = strDateiname.IndexOf("#")
         iIndex2 = strDateiname.LastIndexOf("#")
         strSuchWort = strDateiname.Substring(iIndex1, iIndex2 - iIndex1 + 1)
         ' The padding width is the number of characters between the two '#'. "#9#" becomes
         ' "#10#", because padding never shortens the value.
         strNewValue = (GetDateiNameIndex(strDateiname) + 1).ToString.PadLeft(iIndex2 - iIndex1 - 1, "0"c)
         ' Replace changes every occurrence of the counter token in the name, not just the first.
         strValue = strDateiname.Replace(strSuchWort, "#" & strNewValue & "#")
      End If
      Return strValue
   End Function

End Class

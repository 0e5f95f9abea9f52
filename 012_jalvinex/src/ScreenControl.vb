' Runs a camera control window that pulls live frames from CamControl1 into a bitmap, processes
' them with Atalasoft image commands (resample, histogram stretch, rotation, blur) and shows the
' result in Form1.BitmapViewer1. Keys, ribbon buttons and timers all lead to RefreshMainframe,
' which works only while RB_Refresh is enabled, and that depends on the camera connection status
' and on the intro/help panel. Frame size, the reused live bitmap and the cached camera ID (m_PID)
' are shared between InitCaptureSize and RefreshMainWindow. Zoom requests, rotation and scroll
' position are carried from one refresh to the next. Saved pages go to a temp folder that the
' History tab lists and that can be zipped and mailed, printed or passed to a transfer dialog.
' While the intro/help panel (m_IntroHelp) is open, keys are ignored and most buttons are
' disabled.
Option Explicit On

Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports Telerik.WinControls.Themes
Imports Telerik.WinControls.Enumerations
Imports System.IO
Imports Atalasoft
Imports Atalasoft.Imaging
Imports Atalasoft.Imaging.ImageProcessing
Imports Atalasoft.Imaging.ImageProcessing.Transforms
Imports Atalasoft.Imaging.ImageProcessing.Effects
Imports Atalasoft.Imaging.ImageProcessing.Filters
Imports Atalasoft.Imaging.Codec
Imports Atalasoft.Imaging.WinControls


Public Class ScreenControl
    Private Const VK_CONTROL As Integer = &H11
    Private Const VK_O As Integer = &H4F

    ''' <summary>
    ''' Net number of volume key presses since the last TimerVolumeCtrl tick: each VolumeUp adds one
    ''' and each VolumeDown subtracts one, so an up press followed by a down press leaves 0 and the
    ''' tick leaves the volume unchanged.
    ''' </summary>
    Private g_VolumeClickCounter As Integer

    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal iParam As Integer) As Integer

    ''' <summary>
    ''' Gives TimerVolumeCtrl_Tick the current volume and takes the new one; nothing else in this
    ''' class uses it.
    ''' </summary>
    Dim MyAudioMixerHelper As New AudioMixerHelper

    ''' <summary>
    ''' Pixel size of m_LiveBitmap, chosen from the camera and device IDs in InitCaptureSize and
    ''' RefreshMainWindow. CenterScrollPosition swaps the two values when the shown frame is turned
    ''' or resampled to exchanged sides.
    ''' </summary>
    Public m_BitmapWidth As Integer
    Public m_BitmapHeight As Integer

    Public WithEvents m_IntroHelp As ctrlIntroHelp

    ''' <summary>
    ''' Nearly every handler and helper returns at once while this is True. The constructor sets it
    ''' to False and nothing in this class sets it back to True, so it can only be raised from
    ''' outside through this public field.
    ''' </summary>
    Public m_bExitcontrol As Boolean

    ''' <summary>
    ''' Camera ID for which m_LiveBitmap was last sized and allocated. It starts at 0, and a
    ''' different ID from GetCameraDetails makes the next InitCaptureSize or RefreshMainWindow pick
    ''' a new size and rebuild the bitmap.
    ''' </summary>
    Dim m_PID As Integer

    ''' <summary>
    ''' Set on MouseDown over RB_Navigation and cleared on MouseUp, so a release scrolls only if the
    ''' press also started on that button.
    ''' </summary>
    Dim m_NavigationClickDetected As Boolean
    Dim ScreenControl_initialized As Boolean
    Dim ObjectFoundCounter As Integer
    Dim nTickCounter As Long
    Public Enum Direction
        Unknown = -1
        Down = 0
        Up = 1
        Left = 2
        Right = 3
    End Enum
    ''' <summary>
    ''' Fills m_LiveBitmap in place through GetLiveBitmap on each refresh; the bitmap is reused and
    ''' only rebuilt when the camera ID changes.
    ''' </summary>
    Public m_liveView As New SCLiveView.Class1
    Dim m_LiveBitmap As System.Drawing.Bitmap
    Dim m_strUserLic As String
    Dim m_iViewstate As Integer 'Anzeige Höhe mit Breite (0) oder Breite mit Höhe (1)
    ''' <summary>
    ''' One-shot zoom request read by RefreshMainWindow: 1 zooms in, -1 zooms out, 100 reapplies the
    ''' viewer's auto zoom, and 0 does nothing. The refresh sets it back to 0. The constructor and
    ''' the rotation toggle set 100 so the next frame is fitted again.
    ''' </summary>
    Dim m_iManualZoom As Integer
    Dim m_iScrollOffsetX As Integer
    Dim m_iScrollOffsetY As Integer
    Dim m_bLaserOn As Boolean
    Dim m_bLightOn As Boolean
    ''' <summary>
    ''' Registry helper shared by the rotation setting, the refresh interval override and the
    ''' licence value.
    ''' </summary>
    Dim m_RegAccess As New ClsRegistry
    Dim m_clsDocuwareControl As clsDocuwareControl


    Public Const WS_CAPTION As Integer = &HC00000
    Public Const WS_DLGFRAME As Integer = &H400000
    Public Const WS_THICKFRAME As Integer = &H40000

    ' Folder for the image folder temp files.
    Dim m_strTempFolder As String

    ' Used for the doubleclick detection on the toolbutton
    Dim m_ClickTime As Date

    ''' <summary>
    ''' Built once and reused for every refresh. The histogram stretch runs on each frame, and the
    ''' two rotate commands turn by -90 and +90 degrees with interpolation mode value 1.
    ''' </summary>
    Dim ip_autoWhiteBalance As New Atalasoft.Imaging.ImageProcessing.Effects.AutoWhiteBalanceCommand
    Dim ip_histogramStretch As New Atalasoft.Imaging.ImageProcessing.Effects.HistogramStretchCommand(0, 1)
    Dim ip_autoContrast As New Atalasoft.Imaging.ImageProcessing.Effects.AutoContrastCommand
    Dim ip_rotateLeft As New Atalasoft.Imaging.ImageProcessing.Transforms.RotateCommand(-90, CType(1, Atalasoft.Imaging.ImageProcessing.InterpolationMode))
    Dim ip_rotateRight As New Atalasoft.Imaging.ImageProcessing.Transforms.RotateCommand(90, CType(1, Atalasoft.Imaging.ImageProcessing.InterpolationMode))

    ''' <summary>
    ''' Created in the Load handler with a 500 ms interval. Each tick checks whether the intro panel
    ''' is still open, and once it is not, the timer turns itself off and shows the registration
    ''' offer a single time.
    ''' </summary>
    Dim WithEvents m_tmrShowDemoDialog As Timer
    ''' <summary>
    ''' Set by HandleUserRegistration. ToggleButtons reads it to decide whether RB_Licence may be
    ''' enabled again after the intro panel closes.
    ''' </summary>
    Dim m_bLicenceOK As Boolean

    ''' <summary>
    ''' Display rotation: 0 is unrotated, 1 turns -90 degrees, 2 turns +90 degrees. The constructor
    ''' reads it from the registry and RB_ToggleRotation_Click writes it back on each change.
    ''' </summary>
    Private m_iRotation As Integer

    ''' <summary>
    ''' One-shot timer created anew for each "show video again" request, so the replay starts from
    ''' its tick one second later and not from inside the navigation handler.
    ''' </summary>
    Private WithEvents m_tmrFlashPlayAgain As Timer

    ''' <summary>
    ''' WS_CAPTION holds both the border bit and the dialog-frame bit. Clearing it and then adding
    ''' WS_DLGFRAME back leaves a dialog frame without a title bar, and WS_THICKFRAME adds a sizing
    ''' border. The styles apply when the window handle is created.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
            cp.Style = cp.Style And Not WS_CAPTION
            cp.Style = cp.Style Or WS_DLGFRAME Or WS_THICKFRAME
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Limits maximizing to the working area of the screen that holds the form's top-left corner,
    ''' which keeps the caption-less window within the screen's working area. Any exception is
    ''' ignored. Called at load and on every resize.
    ''' </summary>
    Private Sub SetFormMaxSize()
        If m_bExitcontrol Then Exit Sub

        Try
            Dim r As Rectangle = Screen.GetWorkingArea(Me.Location)
            Me.MaximizedBounds = New Rectangle(r.Left, r.Top, r.Width, r.Height)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Detaches the intro panel from its parent before shutting it down. Exceptions from
    ''' ExitControl are swallowed so the form still closes, and the field is cleared so later events
    ''' see Nothing.
    ''' </summary>
    Private Sub ScreenControl_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not m_IntroHelp Is Nothing Then
            m_IntroHelp.Parent = Nothing
            Try
                m_IntroHelp.ExitControl()
            Catch ex As Exception

            End Try
        End If
        m_IntroHelp = Nothing
    End Sub
    ''' <summary>
    ''' Setup order: the intro panel, the temp folder and file view, themes, camera start, frame
    ''' size, the stored licence, then camera settings. InitTempFolder must run before FileView1 is
    ''' pointed at m_strTempFolder, and ReadRegistryAndInitValues must run before the licence check
    ''' further down.
    ''' </summary>
    Private Sub ScreenControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If m_bExitcontrol Then Exit Sub

        If Not m_IntroHelp Is Nothing Then
            m_IntroHelp.Dispose()
            m_IntroHelp = Nothing
        End If
        Dim urls As New ExplorerURLs("", "", "")
        If System.IO.File.Exists(My.Application.Info.DirectoryPath + "\intro\urls.xml") Then urls.Load(My.Application.Info.DirectoryPath + "\intro\urls.xml")
        m_IntroHelp = New ctrlIntroHelp("Presenter", "German", urls.FirstStartURL, urls.SecondaryURL, urls.HelpURL)
        m_IntroHelp.Width = 10
        m_IntroHelp.Height = 10
        m_IntroHelp.Visible = False
        m_IntroHelp.Parent = Form1.Panel1
        m_IntroHelp.Dock = DockStyle.Fill

        ' CheckFirstStart(True) also stores the current version, so the intro video plays once per
        ' application version. While it plays, m_bOpened is True, which makes KeyHandling ignore
        ' keys and ToggleCapture leave RB_Refresh alone.
        If CheckFirstStart(True) Then
            ToggleButtons(False)
            m_IntroHelp.m_bFirstStart = True
            m_IntroHelp.Location = New Point(0, 0)
            m_IntroHelp.Size = Form1.Panel1.Size
            Form1.Panel1.BringToFront()
            Form1.Panel1.Visible = True
            m_IntroHelp.BringToFront()
            m_IntroHelp.SetLinkLabel_Skip("skip intro", urls.FirstStartURL, "")
            m_IntroHelp.SetLinkLabel_PlayAgain("show video again.", "again", "")
            m_IntroHelp.LinkLabel_PlayAgain.Visible = True
            m_IntroHelp.LinkLabel_Skip.Visible = False
            m_IntroHelp.Visible = True
            m_IntroHelp.m_bOpened = True
            m_IntroHelp.Navigate(urls.FirstStartURL, "", True)
        Else
            m_IntroHelp.m_bFirstStart = False
        End If

        InitTempFolder()
        FileView1.CurrentFolder = m_strTempFolder
        FileView1.Size = CamControl1.Size
        FileView1.ShowFolders = False
        FileView1.ShowUIDialogs = False
        FileView1.ShowBackgroundMenu = False
        FileView1.Visible = False
        FileView1.ThumbnailSize = New Size(75, 100)
        RadRibbonBar_ControlCenter.EnableKeyMap = False

        ' Old themes are cleared, then two theme files from the program folder are registered
        ' before the ribbon is bound to the theme name, so the name can resolve against them.
        RadThemeManager1.LoadedThemes.Clear()

        Dim s As New ThemeSource()
        s.StorageType = ThemeStorageType.FileSystem
        s.ThemeLocation = My.Application.Info.DirectoryPath + "\sceye4th_theme_Telerik_WinControls_UI_RadRibbonBar.xml"
        RadThemeManager1.LoadedThemes.Add(s)
        s = Nothing

        s = New ThemeSource()
        s.StorageType = ThemeStorageType.FileSystem
        s.ThemeLocation = My.Application.Info.DirectoryPath + "\sceye4th_theme_Repository.xml"
        RadThemeManager1.LoadedThemes.Add(s)


        RadRibbonBar_ControlCenter.ThemeClassName = "Telerik.WinControls.UI.RadRibbonBar"
        RadRibbonBar_ControlCenter.ThemeName = "sceye4th_theme"

        TabItem1.IsSelected = True

        CamControl1.InitCameraExt("SC-Presenter", "YOUR_LICENCE_KEY")
        CamControl1.ShowMenu(False, "sceye-presenter")
        ' Centres Panel1 on the camera control. Example: form width 600 and camera width 400 give
        ' Left = 100. Top adds a fixed 125 and centres in the height left after subtracting 145.
        Panel1.Left = (Me.Width - CamControl1.Width) / 2
        Panel1.Top = 125 + ((Me.Height - 145 - CamControl1.Height) / 2)


        CamControl1.StartLive()
        CamControl1.ShowBrightnessSlider(False)
        CamControl1.ShowContrastSlider(False)


        ' Sizes and allocates m_LiveBitmap for the camera ID reported now.
        ' ReadRegistryAndInitValues then loads the stored licence string used below.
        InitCaptureSize()

        ReadRegistryAndInitValues()
        nTickCounter = 0
        ObjectFoundCounter = 0

        ' Status 3 is the only connection status for which these camera settings are sent. The
        ' same value gates RB_Refresh in ToggleButtons and in the connection change handler.
        If CamControl1.GetConnectionStatus = 3 Then
            CamControl1.SetBrightness(65536)
        End If

        ' Setting the toggles can raise their ToggleStateChanged handlers, which flip the hardware
        ' according to its current state. The LaserSwitch(1) and LEDSwitch(1) calls that follow
        ' force both on, whatever those handlers did.
        RTB_Laser.ToggleState = ToggleState.On
        RTB_Light.ToggleState = ToggleState.On

        CamControl1.LaserSwitch(1)
        CamControl1.LEDSwitch(1)
        CamControl1.SetSpecialFeatures(6, 1)

        If CamControl1.GetConnectionStatus = 3 Then
            CamControl1.SetColorMode(1)
            CamControl1.SetContrast(0)
            CamControl1.SetAutoDetection(0)
        End If


        Me.Height = 635
        CamControl1.SetSpecialFeatures(200, 1)
        ScreenControl_initialized = True
        m_NavigationClickDetected = False

        Dim sucessfull As Integer

        Me.Focus()

        ' The camera only gets a licence registration when one is stored. With none stored, the
        ' demo timer below later offers the registration app.
        If m_strUserLic <> "" Then
            sucessfull = CamControl1.RegisterUserLicence(m_strUserLic)
            HandleUserRegistration(sucessfull)
        End If

        ' Writes "0" to this service setting on every load, overwriting whatever value it held.
        m_RegAccess.WriteStrValue("Software\Telratro\sceye5\sceye_service\controlling", "AlwaysProcessMainframe", "0", True)

        SetFormMaxSize()
        FileView1.Visible = False
        Form1.BitmapViewer1.MouseTool = CType(2, MouseToolType)

        ' Delays the registration offer until the intro panel is closed; see the Tick handler.
        m_tmrShowDemoDialog = New Timer
        m_tmrShowDemoDialog.Interval = 500
        m_tmrShowDemoDialog.Enabled = True
        With RadRibbonBar_ControlCenter
            .CloseButton = False
            .MinimizeButton = False
            .MaximizeButton = False
            .CollapseRibbonOnTabDoubleClick = False
        End With

        ' Shows the ini-driven transfer group only when the ini file is present and the framework
        ' check passes. In every other case the email group is shown.
        If m_clsDocuwareControl.IniFilePresent Then
            If Not m_clsDocuwareControl.DotNet30Present() Then
                MsgBox("Es muss mindestens Microsoft .Net Framework 3.0 installiert sein." + vbNewLine + "Docuware-Funktionalität nicht verfügbar.", MsgBoxStyle.Critical, "Hinweis")
                RGroup_Docuware.Visibility = ElementVisibility.Collapsed
                RGroup_Email.Visibility = ElementVisibility.Visible
            Else
                RGroup_Docuware.Visibility = ElementVisibility.Visible
                RGroup_Email.Visibility = ElementVisibility.Collapsed
            End If
        Else
            RGroup_Docuware.Visibility = ElementVisibility.Collapsed
            RGroup_Email.Visibility = ElementVisibility.Visible
        End If

        RadRibbonBarCommandTab1.IsSelected = True

        EnableLargePreview()


    End Sub

    ''' <summary>
    ''' Loads UserLic into m_strUserLic, with an empty string when it is absent. The Load handler
    ''' only registers it with the camera when it is not empty.
    ''' </summary>
    Private Sub ReadRegistryAndInitValues()
        If m_bExitcontrol Then Exit Sub


        Dim RegAccess As New ClsRegistry

        m_strUserLic = RegAccess.GetStrValue("", "UserLic", "", False)

    End Sub

    ''' <summary>
    ''' Takes focus back whenever the window is activated, so key presses reach KeyUp and
    ''' KeyHandling.
    ''' </summary>
    Private Sub ScreenControl_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If m_bExitcontrol Then Exit Sub

        Me.Focus()
    End Sub

    Private Sub ScreenControl_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If m_bExitcontrol Then Exit Sub

        KeyHandling(e)
    End Sub

    ''' <summary>
    ''' Does nothing while the intro/help panel is open or the control is exiting. Volume keys match
    ''' both a zoom case and the volume block at the end, so one press changes the zoom and also
    ''' queues a volume step.
    ''' </summary>
    Public Sub KeyHandling(ByVal e As System.Windows.Forms.KeyEventArgs)

        If Not m_IntroHelp Is Nothing Then
            If m_IntroHelp.m_bOpened = True Then Exit Sub
        End If

        If m_bExitcontrol Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F1
                ShowHelp()
            ' Return, Escape and F5 go through PlayClick, so pressing one of them twice within
            ' 2000 ms switches auto refresh on instead of taking a single frame.
            Case Keys.Return, Keys.Escape, Keys.F5
                PlayClick()
            Case Keys.Add, Keys.VolumeUp
                m_iManualZoom = 1
                RefreshMainframe()
            Case Keys.Subtract, Keys.VolumeDown
                m_iManualZoom = -1
                RefreshMainframe()
            Case Keys.NumPad0
                ' Alternates between 0 and 1: from 1, adding one gives 2, which wraps back to 0.
                m_iViewstate += 1
                If m_iViewstate > 1 Then m_iViewstate = 0
                ChangeView()
            Case Keys.OemPeriod, Keys.Multiply
                SaveCurrentImage()
            ' Scrolls 20 pixels and then fetches a new frame. The refresh keeps the scroll
            ' position unless it ended at (0,0), in which case the frame is centred again.
            Case Keys.Up, Keys.NumPad8, Keys.PageUp
                DoScroll(Direction.Up, 20, False)
                RefreshMainframe()
            Case Keys.Down, Keys.NumPad2, Keys.PageDown
                DoScroll(Direction.Down, 20, False)
                RefreshMainframe()
            Case Keys.Left, Keys.NumPad4
                DoScroll(Direction.Left, 20, False)
                RefreshMainframe()
            Case Keys.Right, Keys.NumPad6
                DoScroll(Direction.Right, 20, False)
                RefreshMainframe()
            ' The second message box appears right after SetSpecialFeatures(7, 0) returns,
            ' whatever that call did.
            Case Keys.K
                MsgBox("Please put a white sheet of paper under the camera.")
                CamControl1.SetSpecialFeatures(7, 0)
                MsgBox("Camera successfully calibrated.")
            Case Keys.L
                ' Only changes the ribbon toggle. Its ToggleStateChanged handler then flips the
                ' light or laser based on the hardware status, not on the new button state. Other
                ' modifier combinations with L do nothing.
                If e.Control And Not e.Alt And Not e.Shift Then
                    ' Toggle Licht
                    If RTB_Light.ToggleState = ToggleState.Off Then
                        RTB_Light.ToggleState = ToggleState.On
                    Else
                        RTB_Light.ToggleState = ToggleState.Off
                    End If
                ElseIf Not e.Control And e.Alt And Not e.Shift Then
                    ' Toggle Laser
                    If RTB_Laser.ToggleState = ToggleState.Off Then
                        RTB_Laser.ToggleState = ToggleState.On
                    Else
                        RTB_Laser.ToggleState = ToggleState.Off
                    End If
                End If
        End Select

        If e.KeyCode = Keys.VolumeUp Or e.KeyCode = Keys.VolumeDown Then
            ' VolumeUp raises the counter and VolumeDown lowers it, and the tick adds the counter
            ' to the current volume.
            If e.KeyCode = Keys.VolumeUp Then g_VolumeClickCounter += 1
            If e.KeyCode = Keys.VolumeDown Then g_VolumeClickCounter -= 1
            TimerVolumeCtrl.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Reads the hardware state: status 1 switches the laser off, and any other status switches it
    ''' on.
    ''' </summary>
    Private Sub ToggleLaser()
        If m_bExitcontrol Then Exit Sub
        If CamControl1.GetLaserStatus() = 1 Then
            CamControl1.LaserSwitch(0)
        Else
            CamControl1.LaserSwitch(1)
        End If
    End Sub

    ''' <summary>
    ''' Same as ToggleLaser, for the LED: status 1 switches it off, and any other status switches it
    ''' on.
    ''' </summary>
    Private Sub ToggleLight()
        If m_bExitcontrol Then Exit Sub
        If CamControl1.GetLEDStatus() = 1 Then
            CamControl1.LEDSwitch(0)
        Else
            CamControl1.LEDSwitch(1)
        End If
    End Sub

    Private Sub TimerVolumeCtrl_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerVolumeCtrl.Tick
        If m_bExitcontrol Then Exit Sub

        Dim iVolume As Integer

        iVolume = MyAudioMixerHelper.GetVolume()
        ' Each queued click moves the volume by 2621.4 units, rounded when stored. Example: two
        ' VolumeUp presses give a counter of +2, so the volume rises by 5242.8, stored as 5243.
        ' 25 clicks span 65535.
        iVolume = iVolume + g_VolumeClickCounter * 2621.4
        MyAudioMixerHelper.SetVolume(iVolume)
        ' Clears the batch and stops the timer, so the next volume key press starts a new batch
        ' and turns the timer on again.
        g_VolumeClickCounter = 0
        TimerVolumeCtrl.Enabled = False
    End Sub

    ''' <summary>
    ''' Places the frame in the middle of the viewer, or at 0 on an axis where the zoomed frame is
    ''' larger than the viewer. Example: viewer 800x600, frame 1536x2048, zoom 0.5 gives X =
    ''' (800-768)/2 = 16 and Y = max((600-1024)/2, 0) = 0. Rotation 1 or 2 and the listed device
    ''' range use swapped sides, because those frames are shown with width and height exchanged.
    ''' </summary>
    Private Sub CenterScrollPosition()
        Dim zoom As Double
        zoom = Form1.BitmapViewer1.Zoom
        Dim camID As Integer
        Dim camSN As Integer
        Dim deviceId As Integer

        camID = 0
        camSN = 0
        deviceId = 0
        CamControl1.GetCameraDetails(camID, camSN, deviceId)

        If m_iRotation = 1 Or m_iRotation = 2 Then
            Form1.BitmapViewer1.ScrollPosition = New Point(Math.Max((Form1.BitmapViewer1.Width - (m_BitmapHeight * zoom)) / 2, 0), Math.Max((Form1.BitmapViewer1.Height - (m_BitmapWidth * zoom)) / 2, 0))
        ElseIf deviceId >= 12700000 And deviceId <= 12729999 Then
            Form1.BitmapViewer1.ScrollPosition = New Point(Math.Max((Form1.BitmapViewer1.Width - (m_BitmapHeight * zoom)) / 2, 0), Math.Max((Form1.BitmapViewer1.Height - (m_BitmapWidth * zoom)) / 2, 0))
        Else
            Form1.BitmapViewer1.ScrollPosition = New Point(Math.Max((Form1.BitmapViewer1.Width - (m_BitmapWidth * zoom)) / 2, 0), Math.Max((Form1.BitmapViewer1.Height - (m_BitmapHeight * zoom)) / 2, 0))
        End If


    End Sub
    ''' <summary>
    ''' Returns the command's result and disposes the image it was made from, unless the command
    ''' worked on that image in place.
    ''' </summary>
    Private Function ApplyAndDispose(ByVal cmd As ImageCommand, ByVal img As AtalaImage) As AtalaImage
        Dim result As AtalaImage = cmd.Apply(img).Image
        If result IsNot img Then img.Dispose()
        Return result
    End Function

    ''' <summary>
    ''' Fetches one live frame, processes it and puts it into the viewer, keeping the user's zoom
    ''' and scroll position. Layout is suspended for the whole swap so the viewer does not relayout
    ''' at each step.
    ''' </summary>
    Private Sub RefreshMainWindow()

        If m_bExitcontrol Then Exit Sub

        Dim zoom As Double

        Form1.SuspendLayout()
        Dim scrollPosition As System.Drawing.Point
        scrollPosition = Form1.BitmapViewer1.ScrollPosition

        Dim atalasaImage1 As AtalaImage
        Dim bIsHiresImage As Boolean
        Dim camID As Integer
        Dim camSN As Integer
        Dim deviceId As Integer

        camID = 0
        camSN = 0
        deviceId = 0
        CamControl1.GetCameraDetails(camID, camSN, deviceId)

        ' Uses the same size table as InitCaptureSize. Both compare against m_PID, so whichever
        ' runs first after a camera change does the reallocation, and the old bitmap is disposed
        ' before the new one is made.
        If m_PID <> camID Then
            If camID = 7750 Then
                If deviceId >= 12700000 And deviceId <= 12729999 Then
                    m_BitmapWidth = 1832
                    m_BitmapHeight = 1372
                Else
                    m_BitmapWidth = 1372
                    m_BitmapHeight = 1832
                End If
            Else
                m_BitmapWidth = 1536
                m_BitmapHeight = 2048
            End If

            If Not (m_LiveBitmap Is Nothing) Then
                m_LiveBitmap.Dispose()
                m_LiveBitmap = Nothing
            End If
            m_LiveBitmap = New System.Drawing.Bitmap(m_BitmapWidth, m_BitmapHeight, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
            m_PID = camID
        End If

        ' Only camera ID 7750 reads the live bitmap with the last argument True. The other IDs
        ' switch feature 4 on around the grab and flag the frame so it is blurred below.
        bIsHiresImage = False
        If (m_PID = 7750) Then
            m_liveView.GetLiveBitmap(m_LiveBitmap, m_BitmapWidth, m_BitmapHeight, True)
        Else
            ' Live low res.
            ' Load the full res and resize it later.
            ' because the low res is so bad.
            CamControl1.SetSpecialFeatures(4, 1)

            m_liveView.GetLiveBitmap(m_LiveBitmap, m_BitmapWidth, m_BitmapHeight, False)

            CamControl1.SetSpecialFeatures(4, 0)

            bIsHiresImage = True
        End If

        ' Resamples to the exchanged size with resample method value 2, so the image is stretched
        ' to those sides, not turned. Example: 1832x1372 becomes 1372x1832.
        If deviceId >= 12700000 And deviceId <= 12729999 Then
            Dim tmpSize As New System.Drawing.Size(m_BitmapHeight, m_BitmapWidth)
            Dim r As ResampleCommand = New Atalasoft.Imaging.ImageProcessing.ResampleCommand(tmpSize, CType(2, ResampleMethod))
            atalasaImage1 = ApplyAndDispose(r, AtalaImage.FromBitmap(m_LiveBitmap, False))
            r = Nothing
        Else
            atalasaImage1 = AtalaImage.FromBitmap(m_LiveBitmap, False)
        End If

        ' The histogram stretch always runs first. Rotation 1 then turns -90 degrees and rotation
        ' 2 turns +90. Any value outside 0..2 is shown unrotated. Each step disposes the image
        ' it was made from.
        Select Case m_iRotation
            Case 0
                atalasaImage1 = ApplyAndDispose(ip_histogramStretch, atalasaImage1)
            Case 1
                atalasaImage1 = ApplyAndDispose(ip_rotateLeft, ApplyAndDispose(ip_histogramStretch, atalasaImage1))
            Case 2
                atalasaImage1 = ApplyAndDispose(ip_rotateRight, ApplyAndDispose(ip_histogramStretch, atalasaImage1))
            Case Else
                atalasaImage1 = ApplyAndDispose(ip_histogramStretch, atalasaImage1)
        End Select


        ' The clone is blurred with radius argument 10. The original is disposed first, and the
        ' clone itself is disposed when the Using block ends, after the blurred result has been
        ' taken into atalasaImage1.
        If bIsHiresImage Then
            Using hiresimage As AtalaImage = atalasaImage1.Clone
                Dim bl As BlurCommand

                bl = New BlurCommand(10)
                atalasaImage1.Dispose()
                atalasaImage1 = Nothing
                atalasaImage1 = bl.Apply(hiresimage).Image
                bl = Nothing
            End Using
        End If

        ' Disposes the previous viewer bitmap before assigning the new one, so repeated refreshes
        ' do not pile up bitmaps.
        If Not Form1.BitmapViewer1.Image Is Nothing Then
            Form1.BitmapViewer1.Image.Dispose()
            Form1.BitmapViewer1.Image = Nothing
        End If
        Form1.BitmapViewer1.Image = atalasaImage1.ToBitmap()

        atalasaImage1.Dispose()
        atalasaImage1 = Nothing

        ' Applies one zoom step per request. Example: zoom 0.5 becomes 0.55 after zooming in, or
        ' about 0.4545 after zooming out. Value 100 sets AutoZoom to mode 1 and then to mode 0.
        If m_iManualZoom = 1 Then
            Form1.BitmapViewer1.Zoom = Form1.BitmapViewer1.Zoom * 1.1
        ElseIf m_iManualZoom = -1 Then
            Form1.BitmapViewer1.Zoom = Form1.BitmapViewer1.Zoom / 1.1
        ElseIf m_iManualZoom = 100 Then
            Form1.BitmapViewer1.AutoZoom = CType(1, AutoZoomMode)
            Form1.BitmapViewer1.AutoZoom = CType(0, AutoZoomMode)
        End If

        zoom = Form1.BitmapViewer1.Zoom

        ' A scroll position of (0,0), as on the first frame or after scrolling into the top-left
        ' corner, is treated as never positioned and centred.
        If scrollPosition.X = 0 And scrollPosition.Y = 0 Then
            CenterScrollPosition()
            scrollPosition = Form1.BitmapViewer1.ScrollPosition
        End If

        ' Any zoom request also recentres, so a zoom step never keeps the old offset.
        If m_iManualZoom <> 0 Then
            CenterScrollPosition()
            scrollPosition = Form1.BitmapViewer1.ScrollPosition
        End If

        Form1.BitmapViewer1.ScrollPosition = scrollPosition
        ' Clears the request so later timer refreshes keep the current zoom.
        m_iManualZoom = 0


        Form1.ResumeLayout()
    End Sub

    Private Sub AxCam1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        If m_bExitcontrol Then Exit Sub

        Me.Focus()
    End Sub

    ''' <summary>
    ''' Ignored until the Load handler has finished. Mode 1 stops auto refresh. Mode 2 starts it
    ''' with 1000 ms for camera ID 7750 and 3000 ms for other cameras. Any other mode value changes
    ''' nothing.
    ''' </summary>
    Private Sub SwitchMode(ByVal mode As Integer)
        If m_bExitcontrol Then Exit Sub

        If Not ScreenControl_initialized Then
            Exit Sub
        End If
        If mode = 1 Then
            TimerAutoRefresh.Enabled = False
            RadRibbonBar_ControlCenter.Text = "Control Center"
        ElseIf mode = 2 Then
            If m_PID = 7750 Then
                TimerAutoRefresh.Interval = 1000
            Else
                TimerAutoRefresh.Interval = 3000
            End If
            TimerAutoRefresh.Enabled = True
            RadRibbonBar_ControlCenter.Text = "Control Center (auto)"
        End If
    End Sub

    ''' <summary>
    ''' A stored "Refresh" value other than "1000" replaces the interval, so "2500" gives 2500 ms. A
    ''' stored "1000", or no value at all, leaves the interval that SwitchMode chose, which may be
    ''' 3000. A value that is not a number makes CInt throw.
    ''' </summary>
    Private Sub TimerAutoRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerAutoRefresh.Tick
        If m_bExitcontrol Then Exit Sub

        If m_RegAccess.GetStrValue("Software\Telratro\sceye5\sceye-presenter", "Refresh", "1000", True) <> "1000" Then
            Me.TimerAutoRefresh.Interval = CInt(m_RegAccess.GetStrValue("Software\Telratro\sceye5\sceye-presenter", "Refresh", "1000", True))
        End If

        ' The timer is paused while the frame is fetched, so a slow refresh cannot let ticks pile
        ' up.
        Me.TimerAutoRefresh.Enabled = False
        RefreshMainframe()
        Me.TimerAutoRefresh.Enabled = True
    End Sub

    ''' <summary>
    ''' Every refresh path goes through here. RB_Refresh.Enabled is True only while the camera
    ''' status is 3 and the intro panel allows it, so no frame is fetched otherwise.
    ''' </summary>
    Private Sub RefreshMainframe()
        If m_bExitcontrol Then Exit Sub

        If Not RB_Refresh.Enabled Then Exit Sub

        RefreshMainWindow()

    End Sub

    ''' <summary>
    ''' Returns the first argument that is less than or equal to the minimum of the other three.
    ''' Example: (5, 2, 2, 9) returns the second value, 2.
    ''' </summary>
    Private Function GetMinOf4Values(ByVal i1 As Integer, ByVal i2 As Integer, ByVal i3 As Integer, ByVal i4 As Integer) As Integer
        If i1 <= GetMinOf3Values(i2, i3, i4) Then
            Return i1
        End If
        If i2 <= GetMinOf3Values(i1, i3, i4) Then
            Return i2
        End If
        If i3 <= GetMinOf3Values(i1, i2, i4) Then
            Return i3
        End If
        If i4 <= GetMinOf3Values(i1, i2, i3) Then
            Return i4
        End If
    End Function

    ''' <summary>
    ''' Same test as GetMinOf4Values for three values: the first argument not greater than the
    ''' smaller of the other two.
    ''' </summary>
    Private Function GetMinOf3Values(ByVal i1 As Integer, ByVal i2 As Integer, ByVal i3 As Integer) As Integer
        If i1 <= GetMinOf2Values(i2, i3) Then
            Return i1
        End If
        If i2 <= GetMinOf2Values(i1, i3) Then
            Return i2
        End If
        If i3 <= GetMinOf2Values(i1, i2) Then
            Return i3
        End If
    End Function

    Private Function GetMinOf2Values(ByVal i1 As Integer, ByVal i2 As Integer) As Integer
        If i1 <= i2 Then
            Return i1
        Else
            Return i2
        End If
    End Function

    ''' <summary>
    ''' Returns the first argument that is greater than or equal to the maximum of the other three.
    ''' Example: (3, 8, 8, 1) returns the second value, 8.
    ''' </summary>
    Private Function GetMaxOf4Values(ByVal i1 As Integer, ByVal i2 As Integer, ByVal i3 As Integer, ByVal i4 As Integer) As Integer
        If i1 >= GetMaxOf3Values(i2, i3, i4) Then
            Return i1
        End If
        If i2 >= GetMaxOf3Values(i1, i3, i4) Then
            Return i2
        End If
        If i3 >= GetMaxOf3Values(i1, i2, i4) Then
            Return i3
        End If
        If i4 >= GetMaxOf3Values(i1, i2, i3) Then
            Return i4
        End If
    End Function

    ''' <summary>
    ''' Same test as GetMaxOf4Values for three values: the first argument not smaller than the
    ''' larger of the other two.
    ''' </summary>
    Private Function GetMaxOf3Values(ByVal i1 As Integer, ByVal i2 As Integer, ByVal i3 As Integer) As Integer
        If i1 >= GetMaxOf2Values(i2, i3) Then
            Return i1
        End If
        If i2 >= GetMaxOf2Values(i1, i3) Then
            Return i2
        End If
        If i3 >= GetMaxOf2Values(i1, i2) Then
            Return i3
        End If
    End Function

    Private Function GetMaxOf2Values(ByVal i1 As Integer, ByVal i2 As Integer) As Integer
        If i1 >= i2 Then
            Return i1
        Else
            Return i2
        End If
    End Function

    ''' <summary>
    ''' Two presses within 2000 ms count as a double click. The first press after start is always
    ''' single, because m_ClickTime starts at the earliest date. A single press turns auto refresh
    ''' off, which reaches SwitchMode(1), and takes one frame. A double press turns auto refresh on.
    ''' </summary>
    Private Sub PlayClick()
        If m_bExitcontrol Then Exit Sub

        Dim CurrentClickTime As DateTime = Date.Now
        Dim TimeSpan As TimeSpan = CurrentClickTime.Subtract(m_ClickTime)
        m_ClickTime = CurrentClickTime
        If TimeSpan.TotalMilliseconds > 2000 Then
            ' It has not been a doubleclick...
            If RTB_AutoRefresh.ToggleState = ToggleState.On Then
                RTB_AutoRefresh.ToggleState = ToggleState.Off
            End If
            If RTB_AutoZoom.ToggleState = ToggleState.On Then

            End If
            RefreshMainframe()
            Console.WriteLine("no doubleclick")
        Else
            ' Doubleclick...
            RTB_AutoRefresh.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
            Console.WriteLine("doubleclick")
        End If
    End Sub

    ''' <summary>
    ''' Viewstate 0 applies zoom mode value 4 and viewstate 1 applies value 3, then mode 0 is set.
    ''' Scroll offsets and any pending zoom request are cleared, and the frame is fetched again. The
    ''' viewer is hidden during the change.
    ''' </summary>
    Private Sub ChangeView()
        If m_bExitcontrol Then Exit Sub

        Form1.BitmapViewer1.Visible = False

        ' Still not correct zoomed...
        Select Case m_iViewstate
            Case 0
                Form1.BitmapViewer1.SetZoomMode(CType(4, AutoZoomMode))
            Case 1
                Form1.BitmapViewer1.SetZoomMode(CType(3, AutoZoomMode))
        End Select

        Form1.BitmapViewer1.SetZoomMode(CType(0, AutoZoomMode))

        m_iScrollOffsetX = 0
        m_iScrollOffsetY = 0
        m_iManualZoom = 0

        Form1.BitmapViewer1.Visible = True
        RefreshMainframe()
    End Sub

    Private Sub ScreenControl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If m_bExitcontrol Then Exit Sub


    End Sub

    ''' <summary>
    ''' While enabled, this keeps moving focus to Form1. It is turned off for the History tab, help
    ''' and printing, so those can keep focus.
    ''' </summary>
    Private Sub Timer_CaptureFocus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_CaptureFocus.Tick
        If m_bExitcontrol Then Exit Sub

        Form1.Focus()
    End Sub

    Private Sub InitTempFolder()
        If m_bExitcontrol Then Exit Sub
        '
        ' Init path.
        '
        ' m_strTempFolder ends in a separator, which the page and zip file names rely on.
        m_strTempFolder = System.IO.Path.Combine(System.IO.Path.GetTempPath, "sceye-presenter") & System.IO.Path.DirectorySeparatorChar
        ' If the folder cannot be created, only a message is shown; m_strTempFolder is still set
        ' and later saves into it will fail.
        If System.IO.Directory.Exists(m_strTempFolder) = False Then
            Try
                System.IO.Directory.CreateDirectory(m_strTempFolder)
            Catch ex As Exception
                MsgBox("Error in Form_load. Could not create temp path: " & m_strTempFolder)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Searches down from Page_999 to the highest existing page number and returns the next one.
    ''' Example: with Page_001 and Page_005 present, the search stops at 5 and returns Page_006.
    ''' With no pages present it returns Page_001. Gaps below the highest number are never filled.
    ''' </summary>
    Private Function GetNextFreeFilename() As String
        If m_bExitcontrol Then Return ""

        Dim i As Integer
        Dim fn As String

        i = 999
        fn = m_strTempFolder & String.Format("Page_{0:000}.jpg", i)

        While (System.IO.File.Exists(fn) = False) And (i > 0)
            i -= 1
            fn = m_strTempFolder & String.Format("Page_{0:000}.jpg", i)
        End While

        i += 1

        Return m_strTempFolder & String.Format("Page_{0:000}.jpg", i)
    End Function

    ''' <summary>
    ''' Saves the bitmap currently shown, so zoom and scroll make no difference, as a JPEG at
    ''' quality 75 under the next page name. It also puts the image on the clipboard, and a
    ''' clipboard failure is ignored. With no image shown it does nothing.
    ''' </summary>
    Private Sub SaveCurrentImage()
        If m_bExitcontrol Then Exit Sub

        Dim sNewFilename As String
        Dim tNow As DateTime = System.DateTime.Now

        sNewFilename = "Presenter_" & String.Format("_{0:0000}-{1:00}-{2:00}_{3:00}-{4:00}-{5:00}", tNow.Year, tNow.Month, tNow.Day, tNow.Hour, tNow.Minute, tNow.Second) + ".jpg"

        Dim bmp As System.Drawing.Bitmap
        Dim ai As AtalaImage

        If Not Form1.BitmapViewer1.Image Is Nothing Then
            bmp = Form1.BitmapViewer1.Image
            ai = AtalaImage.FromBitmap(bmp, False)
            ai.Save(GetNextFreeFilename(), New JpegEncoder(75), Nothing)

            Try
                System.Windows.Forms.Clipboard.SetImage(ai.ToBitmap)
            Catch ex As Exception

            End Try

            bmp = Nothing
            ai.Dispose()
            ai = Nothing

            GC.Collect()
        End If
    End Sub

    ''' <summary>
    ''' Keeps Label_Rotation the width of the camera control and 2 pixels below it.
    ''' </summary>
    Private Sub ScreenControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If m_bExitcontrol Then Exit Sub

        SetFormMaxSize()
        Label_Rotation.Left = CamControl1.Left
        Label_Rotation.Top = CamControl1.Top + CamControl1.Height + 2
        Label_Rotation.Width = CamControl1.Width
    End Sub

    ''' <summary>
    ''' Result 1 marks the licence as registered and disables RB_Licence. Result 0 is unregistered,
    ''' and the demo label is hidden only when the connection status is 0. Any other result, such as
    ''' -1, shows the demo label and sets feature 2.
    ''' </summary>
    Private Sub HandleUserRegistration(ByVal sucessfull As Long)
        If m_bExitcontrol Then Exit Sub

        If sucessfull = 1 Then
            Form1.Demolabel.Visible = False
            RB_Licence.Text = "registriert"
            RB_Licence.Enabled = False
            m_bLicenceOK = True
        ElseIf sucessfull = 0 Then
            If CamControl1.GetConnectionStatus = 0 Then
                Form1.Demolabel.Visible = False
            Else
                Form1.Demolabel.Visible = True
            End If

            RB_Licence.Text = "unregistriert"
            RB_Licence.Enabled = True
            m_bLicenceOK = False
        Else
            Form1.Demolabel.Visible = True
            CamControl1.SetSpecialFeatures(2, 1)
            RB_Licence.Text = "unregistriert"
            RB_Licence.Enabled = True
            m_bLicenceOK = False
        End If
    End Sub

    ''' <summary>
    ''' While the intro panel is open, RB_Refresh is left alone. ToggleButtons sets it when the
    ''' panel's visibility changes.
    ''' </summary>
    Private Sub ToggleCapture(ByVal bEnabled As Boolean)
        If m_bExitcontrol Then Exit Sub

        If Not m_IntroHelp Is Nothing Then
            If m_IntroHelp.m_bOpened = False Then
                RB_Refresh.Enabled = bEnabled
            End If
        Else
            RB_Refresh.Enabled = bEnabled
        End If

    End Sub

    Private Sub RB_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Refresh.Click

        If m_bExitcontrol Then Exit Sub

        PlayClick()
    End Sub

    ''' <summary>
    ''' The tab text must match "History" exactly. That tab swaps the camera view for the page list,
    ''' refreshes the list and stops the focus timer. Any other tab restores the camera view and the
    ''' timer.
    ''' </summary>
    Private Sub RadRibbonBar_ControlCenter_CommandTabSelected(ByVal sender As System.Object, ByVal args As Telerik.WinControls.UI.CommandTabEventArgs) Handles RadRibbonBar_ControlCenter.CommandTabSelected
        If m_bExitcontrol Then Exit Sub

        If args.CommandTab.Tab.Text.Equals("History") Then
            Me.FileView1.Visible = True
            Me.CamControl1.Visible = False
            Me.FileView1.RefreshView()
            Timer_CaptureFocus.Enabled = False
        Else
            Me.FileView1.Visible = False
            Me.CamControl1.Visible = True
            Timer_CaptureFocus.Enabled = True
        End If
    End Sub

    Private Sub RTB_AutoRefresh_ToggleStateChanged(ByVal sender As System.Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles RTB_AutoRefresh.ToggleStateChanged
        If m_bExitcontrol Then Exit Sub

        ' Each change of the toggle, whether made by the user, PlayClick or code, switches the
        ' timer mode.
        If RTB_AutoRefresh.ToggleState = ToggleState.On Then
            SwitchMode(2)
        Else
            SwitchMode(1)
        End If
    End Sub

    Private Sub RB_Licence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Licence.Click
        If m_bExitcontrol Then Exit Sub

        UserLicRegistration()
    End Sub

    ''' <summary>
    ''' The return value is not used; RunSceyeRegisterApp already shows messages and updates the
    ''' licence state.
    ''' </summary>
    Private Sub UserLicRegistration()
        If m_bExitcontrol Then Exit Sub

        If RunSceyeRegisterApp() Then
        End If

    End Sub

    ''' <summary>
    ''' The button text holds the state. "Minimize" locks the size to 481x48, so setting Height to
    ''' 45 ends up at 48, and hides the views and tabs. "Maximize" sets the minimum to 481x660 and
    ''' removes the maximum limit with (0,0). Any other text does nothing.
    ''' </summary>
    Private Sub RB_MinMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_MinMax.Click
        If m_bExitcontrol Then Exit Sub

        If RB_MinMax.Text = "Minimize" Then
            Me.MinimumSize = New System.Drawing.Size(481, 48)
            Me.MaximumSize = New System.Drawing.Size(481, 48)

            Me.Height = 45
            Panel1.Visible = False
            CamControl1.Visible = False
            FileView1.Visible = False
            Label_Rotation.Visible = False
            Panel1.Left = (Me.Width - CamControl1.Width) / 2
            RB_MinMax.Text = "Maximize"
            RadRibbonBarCommandTab1.Visibility = ElementVisibility.Hidden
            RadRibbonBarCommandTab2.Visibility = ElementVisibility.Hidden
            RadRibbonBarCommandTab3.Visibility = ElementVisibility.Hidden

        ElseIf RB_MinMax.Text = "Maximize" Then
            Me.MinimumSize = New System.Drawing.Size(481, 660)
            Me.MaximumSize = New System.Drawing.Size(0, 0)
            Me.Height = 660
            CamControl1.Visible = True
            Panel1.Visible = True
            Panel1.Left = (Me.Width - CamControl1.Width) / 2
            FileView1.Visible = True
            Label_Rotation.Visible = True

            RB_MinMax.Text = "Minimize"
            RadRibbonBarCommandTab1.Visibility = ElementVisibility.Visible
            RadRibbonBarCommandTab2.Visibility = ElementVisibility.Visible
            RadRibbonBarCommandTab3.Visibility = ElementVisibility.Visible

        End If
    End Sub

    Private Sub RB_ZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_ZoomIn.Click
        If m_bExitcontrol Then Exit Sub

        m_iManualZoom = 1
        RefreshMainframe()
    End Sub

    Private Sub RB_ZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_ZoomOut.Click
        If m_bExitcontrol Then Exit Sub

        m_iManualZoom = -1
        RefreshMainframe()
    End Sub

    Private Sub RB_SaveFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_SaveFile.Click
        If m_bExitcontrol Then Exit Sub

        SaveCurrentImage()
    End Sub

    ''' <summary>
    ''' Zips every file in the temp folder, hands the archive to SendMail, and then asks whether to
    ''' clear the folder. Each failure restores the cursor and stops before the later steps. With an
    ''' empty file view only a message is shown.
    ''' </summary>
    Private Sub RB_Email_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Email.Click
        If m_bExitcontrol Then Exit Sub

        If Not (FileView1.ItemCount = 0) Then
            ' hier die zip-datei erstellen
            Dim c As System.Windows.Forms.Cursor = Windows.Forms.Cursors.Default
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

            Dim strZipFile As String
            strZipFile = m_strTempFolder & "Folien.zip"
            Try
                ZipFiles(strZipFile)
            Catch ex As Exception
                Windows.Forms.Cursor.Current = c
                MsgBox("Fehler beim Zusammenstellen und komprimieren der Zip_Datei: " & ex.ToString)
                Exit Sub
            End Try

            ' hier die mail erzeugen und an outlook übergeben
            Try
                Dim strMessage As String
                strMessage = ""
                Dim iRetval As Integer
                iRetval = SendMail(strZipFile, strMessage)
                If iRetval < 0 Then
                    Select Case iRetval
                        Case -1
                            ' no connection
                            ' should not happen here.
                        Case 0
                            ' Nothing. Sucess.
                        Case -2
                            MsgBox(strMessage, MsgBoxStyle.Critical, "Fehler")
                            Windows.Forms.Cursor.Current = c
                            Exit Sub
                        Case -3
                            MsgBox("Fehler beim Erstellen und Versenden der Email: Zip-Datei konnte als Email-Anlage nicht gefunden werden", MsgBoxStyle.Critical, "Fehler")
                            Windows.Forms.Cursor.Current = c
                            Exit Sub
                    End Select
                End If
            Catch ex As Exception
                Windows.Forms.Cursor.Current = c
                MsgBox("Fehler beim Erstellen und versenden der Email: " & ex.ToString)
                Exit Sub
            End Try

            ' soll der Ordner geleert werden?
            Try
                Dim result As MsgBoxResult

                result = MsgBox("Sollen die vorhandenen Folien gelöscht werden?", MsgBoxStyle.YesNo, "Bitte bestätigen Sie")
                If result = MsgBoxResult.Yes Then
                    ' Yes deletes every file in the temp folder, the zip included, so the History
                    ' list becomes empty. No deletes only the zip and keeps the pages.
                    Dim strFiles() As String
                    strFiles = Directory.GetFiles(m_strTempFolder)
                    For Each f As String In strFiles
                        File.Delete(f)
                    Next
                Else
                    DeleteZipFile(strZipFile)
                End If
            Catch ex As Exception
                Windows.Forms.Cursor.Current = c
                MsgBox("Fehler beim Löschen der Dateien: " & ex.ToString)
                Exit Sub
            End Try
            Windows.Forms.Cursor.Current = c
        Else
            MsgBox("Keine Folien vorhanden.")
        End If
    End Sub

    Private Sub RB_Navigation_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RB_Navigation.MouseDown
        If m_bExitcontrol Then Exit Sub

        m_NavigationClickDetected = True
    End Sub

    ''' <summary>
    ''' The click point is taken relative to the button. The top or bottom half gives Up or Down
    ''' when X lies in the middle half of the width. Otherwise the left or right half gives Left or
    ''' Right when Y lies in the middle half of the height. Example for 100x100: (50,20) is Up,
    ''' (10,50) is Left, and the corner (10,10) stays Unknown, which makes DoScroll do nothing. No
    ''' frame is fetched afterwards.
    ''' </summary>
    Private Sub RB_Navigation_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RB_Navigation.MouseUp
        If m_bExitcontrol Then Exit Sub

        If Not m_NavigationClickDetected Then Exit Sub

        m_NavigationClickDetected = False
        Dim dwX, dwY, dwWidth, dwHeight As Integer
        Dim dir As Direction
        dwX = e.X - RB_Navigation.ControlBoundingRectangle.X
        dwY = e.Y - RB_Navigation.ControlBoundingRectangle.Y

        dwWidth = RB_Navigation.Size.Width
        dwHeight = RB_Navigation.Size.Height

        dir = Direction.Unknown
        ' Just play the quick version first...
        ' Sensible areas are enough
        If dwY < dwHeight / 2 Then
            ' UP-Bereich
            If dwX > dwWidth / 4 And dwX < dwWidth * 3 / 4 Then
                dir = Direction.Up
            End If
        Else
            ' DOWN-Bereich
            If dwX > dwWidth / 4 And dwX < dwWidth * 3 / 4 Then
                dir = Direction.Down
            End If
        End If


        If dir = Direction.Unknown Then
            If dwX < dwWidth / 2 Then
                ' LEFT-Bereich
                If dwY > dwHeight / 4 And dwY < dwHeight * 3 / 4 Then
                    dir = Direction.Left
                End If
            Else
                ' RIGHT-Bereich
                If dwY > dwHeight / 4 And dwY < dwHeight * 3 / 4 Then
                    dir = Direction.Right
                End If
            End If
        End If

        DoScroll(dir, 20, False)
    End Sub

    ' Returns:
    ' 0: ok
    ' -1: error
    ' -2: other error
    ' -3: the zip file is missing
    Private Function SendMail(ByVal ZipFilePath As String, ByRef strMessage As String) As Integer
        If m_bExitcontrol Then Return -1

        Dim retval As Integer = -1
        Dim MAPI As MSMAPI.MAPIMessages ' Make an instance of the MAPI control
        Dim Sess As MSMAPI.MAPISession
        Dim sEmpfaenger As String = "Email_Empfaenger"
        Dim sSubject As String = "Folien-Archiv"
        Dim sBody As String = "Anbei übersende ich Ihnen die Folien des Vortrags - bitte entpacken Sie dazu das angehängte Zip-Archiv"

        ' -1 is returned only when the control is exiting. The text in strMessage is set only for
        ' result -2.
        If Not (IO.File.Exists(ZipFilePath)) Then
            retval = -3
        Else
            MAPI = New MSMAPI.MAPIMessages
            Sess = New MSMAPI.MAPISession
            ' Signs on with an existing session and without downloading mail, composes a message
            ' to the fixed display name with the zip attached, and calls Send(True), which shows
            ' the message to the user before sending. COM errors become -2, and other exceptions
            ' go up to the caller.
            Try
                Sess.DownLoadMail = False
                Sess.NewSession = False
                Sess.SignOn()
                MAPI.SessionID = Sess.SessionID
                MAPI.Compose()        ' Start a new message
                MAPI.RecipDisplayName = sEmpfaenger
                MAPI.MsgSubject = sSubject
                MAPI.MsgNoteText = sBody
                MAPI.AttachmentPosition = 0
                MAPI.AttachmentPathName = ZipFilePath
                MAPI.Send(True)
                retval = 0
            Catch ex As System.Runtime.InteropServices.COMException
                strMessage = ex.Message
                retval = -2
            Finally
                ' Signs off in Finally only when sign-on produced a session ID, whether or not
                ' sending worked.
                If Sess.SessionID <> 0 Then Sess.SignOff()
            End Try
        End If
        Return retval

    End Function

    Private Sub DeleteZipFile(ByVal ZipFilename As String)
        If m_bExitcontrol Then Exit Sub

        If IO.File.Exists(ZipFilename) Then IO.File.Delete(ZipFilename)
    End Sub

    ''' <summary>
    ''' The file list is read before the old zip is deleted, so it may still hold the zip path; the
    ''' comparison skips it. Each file is read whole into memory and stored under its bare name,
    ''' giving a flat archive. Compression level 5 is used.
    ''' </summary>
    Private Sub ZipFiles(ByVal ZipFilename As String)
        If m_bExitcontrol Then Exit Sub

        Dim FilesInFolder() As String = Directory.GetFiles(m_strTempFolder)

        DeleteZipFile(ZipFilename)

        Dim ZipStream As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(File.Create(ZipFilename))
        ZipStream.SetLevel(5)

        For Each FilePath As String In FilesInFolder
            If FilePath <> ZipFilename Then
                Dim fs As System.IO.FileStream = File.OpenRead(FilePath)
                Dim data(fs.Length - 1) As Byte
                fs.Read(data, 0, data.Length)
                Dim ze As New ICSharpCode.SharpZipLib.Zip.ZipEntry(System.IO.Path.GetFileName(FilePath))
                ze.DateTime = DateTime.Now
                ze.Size = fs.Length
                ZipStream.PutNextEntry(ze)
                ZipStream.Write(data, 0, data.Length)
                fs.Close()
            End If
        Next
        ZipStream.Finish()
        ZipStream.Close()

    End Sub

    ''' <summary>
    ''' The focus timer is stopped first so it cannot pull focus from the help panel. The panel is
    ''' fitted into Form1.Panel1, inset 3 pixels at each side and 2 pixels at the top, and toggled
    ''' from the form's centre. If it is now open it loads the help URL; otherwise it is hidden and
    ''' the focus timer resumes.
    ''' </summary>
    Private Sub ShowHelp()
        If m_bExitcontrol Then Exit Sub
        Timer_CaptureFocus.Enabled = False

        Dim rControl As Rectangle
        Dim ptCenter As New Point(Form1.Width / 2, Form1.Height / 2)

        m_IntroHelp.BringToFront()
        m_IntroHelp.Visible = True

        rControl.Location = (Form1.Panel1.Location + New Size(3, 2))
        rControl.Size = (Form1.Panel1.ClientRectangle.Size - New Size(6, 2))
        Dim urls As New ExplorerURLs("", "", "")
        If System.IO.File.Exists(My.Application.Info.DirectoryPath + "\intro\urls.xml") Then urls.Load(My.Application.Info.DirectoryPath + "\intro\urls.xml")

        m_IntroHelp.SetLinkLabel_Skip("skip intro", urls.FirstStartURL, "")
        m_IntroHelp.SetLinkLabel_PlayAgain("show video again.", "again", "")

        If m_IntroHelp.m_bOpened = False Then
            m_IntroHelp.BringToFront()
            m_IntroHelp.Visible = True
        End If
        m_IntroHelp.ToggleVisibility(ptCenter, rControl, False)

        If m_IntroHelp.m_bOpened = True Then
            m_IntroHelp.LinkLabel_Skip.Visible = False
            m_IntroHelp.Navigate(urls.HelpURL, "", True)
        Else
            m_IntroHelp.SendToBack()
            m_IntroHelp.Visible = False
            Timer_CaptureFocus.Enabled = True
        End If
    End Sub

    Private Sub RTB_Laser_ToggleStateChanged(ByVal sender As System.Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles RTB_Laser.ToggleStateChanged
        If m_bExitcontrol Then Exit Sub

        ToggleLaser()
    End Sub

    Private Sub RTB_Light_ToggleStateChanged(ByVal sender As System.Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles RTB_Light.ToggleStateChanged
        If m_bExitcontrol Then Exit Sub

        ToggleLight()
    End Sub

    ''' <summary>
    ''' Offers the registration app only when no licence string is stored.
    ''' </summary>
    Private Sub ShowDemoDialog()
        If m_bExitcontrol Then Exit Sub

        ' Wenn keine Lizenz vorhanden, Betroffener auffordern sich zu bewerben
        If m_strUserLic.Trim.Length > 0 Then Exit Sub

        RunSceyeRegisterApp()

    End Sub

    ''' <summary>
    ''' Keeps polling while the intro panel is open. The first tick with the panel closed, or with
    ''' no panel at all, stops the timer before the offer, so the offer appears once.
    ''' </summary>
    Private Sub m_tmrShowDemoDialog_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_tmrShowDemoDialog.Tick
        If m_bExitcontrol Then Exit Sub

        If Not m_IntroHelp Is Nothing Then
            If Not m_IntroHelp.m_bOpened Then
                m_tmrShowDemoDialog.Enabled = False
                ShowDemoDialog()
            End If
        Else
            m_tmrShowDemoDialog.Enabled = False
            ShowDemoDialog()
        End If

    End Sub

    ''' <summary>
    ''' InitializeComponent must run before the designer controls are used. The zoom request 100
    ''' makes the first refresh fit the frame. The rotation comes from the registry, and a value
    ''' that is not a number makes CInt throw. A value outside 0 to 2 keeps the designer label text
    ''' and is shown unrotated.
    ''' </summary>
    Public Sub New()

        MyBase.New()
        m_bExitcontrol = False
        InitializeComponent()

        m_iManualZoom = 100
        m_iScrollOffsetX = 0
        m_iScrollOffsetY = 0

        m_clsDocuwareControl = New clsDocuwareControl("presenter.ini")
        m_clsDocuwareControl.CheckIniFilePresent()

        m_iRotation = 0
        m_iRotation = CInt(m_RegAccess.GetStrValue("Software\Telratro\sceye5\sceye-presenter", "Rotation", "0", True))
        Select Case m_iRotation
            Case 0
                Label_Rotation.Text = "Anzeige Hochformat"
            Case 1
                Label_Rotation.Text = "Anzeige Querformat, Kamera auf der linken Seite"
            Case 2
                Label_Rotation.Text = "Anzeige Querformat, Kamera auf der rechten Seite"
        End Select
        Label_Rotation.TextAlign = ContentAlignment.MiddleCenter

    End Sub

    Private Sub RB_SaveScreen2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_SaveScreen2.Click
        If m_bExitcontrol Then Exit Sub

        SaveCurrentImage()
    End Sub

    ''' <summary>
    ''' Picks the frame size from the camera and device IDs and rebuilds m_LiveBitmap only when the
    ''' camera ID differs from m_PID. Called at load and whenever the connection reaches status 3.
    ''' </summary>
    Private Sub InitCaptureSize()
        If m_bExitcontrol Then Exit Sub

        Dim camID As Integer = 0
        Dim camSN As Integer = 0
        Dim deviceId As Integer = 0
        Dim iSizeX As Integer
        Dim iSizeY As Integer
        Dim iX As Integer
        Dim iY As Integer
        Dim iScaleFactor As Integer
        Dim iPixelW As Integer
        Dim iPixelH As Integer

        iScaleFactor = 0
        iPixelW = 0
        iPixelH = 0

        camID = 0
        camSN = 0
        deviceId = 0
        CamControl1.GetCameraDetails(camID, camSN, deviceId)

        If m_PID <> camID Then
            If camID = 7750 Then
                If deviceId >= 12700000 And deviceId <= 12729999 Then
                    ' Menucam portrait mounting
                    m_BitmapWidth = 1832
                    m_BitmapHeight = 1372
                Else
                    ' Menucam landscape mounting
                    m_BitmapWidth = 1374
                    m_BitmapHeight = 1832
                End If
            Else
                ' Wenncam (7040) and the others
                m_BitmapWidth = 1536
                m_BitmapHeight = 2048
            End If

            If Not (m_LiveBitmap Is Nothing) Then
                m_LiveBitmap.Dispose()
                m_LiveBitmap = Nothing
            End If
            m_LiveBitmap = New System.Drawing.Bitmap(m_BitmapWidth, m_BitmapHeight, System.Drawing.Imaging.PixelFormat.Format24bppRgb)

            m_PID = camID
        End If

    End Sub

    ''' <summary>
    ''' Opens the transfer dialog with the ini path and the page folder, centred on the screen; its
    ''' result is not used.
    ''' </summary>
    Private Sub RButton_Docuware_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RButton_Docuware.Click
        If m_bExitcontrol Then Exit Sub

        Dim dialog As New frmDocuwareTransfer(m_clsDocuwareControl)

        dialog.IniFilePath = m_clsDocuwareControl.IniPathAndFilename
        dialog.ImgFolder = m_strTempFolder
        dialog.StartPosition = FormStartPosition.CenterScreen
        If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

        End If

    End Sub

    Private Sub ScreenControl_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        If m_bExitcontrol Then Exit Sub

    End Sub

    Private Sub RB_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Help.Click
        If m_bExitcontrol Then Exit Sub

        ShowHelp()
    End Sub

    Private Sub TabItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabItem1.Click
        If m_bExitcontrol Then Exit Sub

    End Sub

    ''' <summary>
    ''' Cycles 0 to 1 to 2 and back to 0, updating the label. A stored value outside that range is
    ''' left as it is but still written back. Zoom request 100 refits the turned frame on the
    ''' refresh that follows.
    ''' </summary>
    Private Sub RB_ToggleRotation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_ToggleRotation.Click
        If m_bExitcontrol Then Exit Sub

        Select Case m_iRotation
            Case 0
                m_iRotation = 1
                Label_Rotation.Text = "Anzeige Querformat, Kamera auf der linken Seite"
            Case 1
                m_iRotation = 2
                Label_Rotation.Text = "Anzeige Querformat, Kamera auf der rechten Seite"
            Case 2
                m_iRotation = 0
                Label_Rotation.Text = "Anzeige Hochformat"
        End Select
        m_RegAccess.WriteStrValue("Software\Telratro\sceye5\sceye-presenter", "Rotation", CStr(m_iRotation), True)
        m_iManualZoom = 100
        RefreshMainframe()
    End Sub

    ''' <summary>
    ''' Runs the register app with "/Presenter". Only if it reports success is the stored licence
    ''' read and registered with the camera. Result 1 stores it and returns True, -1 shows an error,
    ''' and every result goes through HandleUserRegistration. When the control is exiting, it
    ''' returns False.
    ''' </summary>
    Private Function RunSceyeRegisterApp() As Boolean
        If m_bExitcontrol Then Exit Function

        Dim bLicenceRegistered As Boolean
        Dim lLicence As Long
        Dim strLicence As String

        bLicenceRegistered = False
        Dim myRegFile As New clsSceyeRegisterAppWrapper("sceye-presenter")
        If myRegFile.RunApp("/Presenter") Then
            strLicence = m_RegAccess.GetStrValue("", "UserLic", "", False)
            If strLicence.Length > 0 Then
                lLicence = CamControl1.RegisterUserLicence(strLicence)
                If lLicence = 1 Then
                    MsgBox("Registrierung erfolgreich", MsgBoxStyle.Information)
                    m_RegAccess.WriteStrValue("", "UserLic", strLicence, False)
                    m_strUserLic = strLicence
                    bLicenceRegistered = True
                End If
                If lLicence = -1 Then
                    MsgBox("Lizenz nicht gültig für diese Kamera oder Fehler bei der Eingabe.", MsgBoxStyle.Critical)
                End If
                HandleUserRegistration(lLicence)
            End If

        End If
        Return bLicenceRegistered

    End Function

    Private Sub ScreenControl_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        If m_bExitcontrol Then Exit Sub

    End Sub

    Private Sub EnableLargePreview()
        If m_bExitcontrol Then Exit Sub

        CamControl1.SetSpecialFeatures(12, 1)
    End Sub

    Public Sub DisableLargePreview()
        If m_bExitcontrol Then Exit Sub

        CamControl1.SetSpecialFeatures(12, 0)

    End Sub

    Private Function CheckFirstStart(ByVal bSetVersion As Boolean) As Boolean
        Dim reg As Microsoft.Win32.RegistryKey
        Dim strPath As String
        Dim bFirstStart As Boolean

        '
        ' Check if this is a first start of a certain version number.
        '
        bFirstStart = False

        strPath = "Software\Telratro\Sceye5\sceye-presenter"

        reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(strPath, True)
        If Not reg Is Nothing Then
            Dim appVersion As String
            appVersion = CStr(reg.GetValue("CurrentVersion", ""))
            If appVersion.Trim.Length = 0 Then
                bFirstStart = True
                If bSetVersion Then reg.SetValue("CurrentVersion", My.Application.Info.Version.ToString, Microsoft.Win32.RegistryValueKind.String)
            Else
                If appVersion <> My.Application.Info.Version.ToString Then
                    bFirstStart = True
                    If bSetVersion Then reg.SetValue("CurrentVersion", My.Application.Info.Version.ToString, Microsoft.Win32.RegistryValueKind.String)
                End If
            End If
            reg.Close()
        Else
            ' Registry key needs to be created first...
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey(strPath)
            reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(strPath, True)
            If Not reg Is Nothing Then
                Dim appVersion As String
                appVersion = CStr(reg.GetValue("CurrentVersion", ""))
                If appVersion.Trim.Length = 0 Then
                    bFirstStart = True
                    If bSetVersion Then reg.SetValue("CurrentVersion", My.Application.Info.Version.ToString, Microsoft.Win32.RegistryValueKind.String)
                Else
                    If appVersion <> My.Application.Info.Version.ToString Then
                        bFirstStart = True
                        If bSetVersion Then reg.SetValue("CurrentVersion", My.Application.Info.Version.ToString, Microsoft.Win32.RegistryValueKind.String)
                    End If
                End If
                reg.Close()
            End If
        End If
        If Not reg Is Nothing Then
            reg.Close()
            reg = Nothing
        End If

        Return bFirstStart

    End Function

    ''' <summary>
    ''' RB_Refresh is enabled only when enabling and the camera status is 3. RB_Licence is only ever
    ''' enabled here, and only when the licence is OK; disabling leaves it unchanged.
    ''' </summary>
    Private Sub ToggleButtons(ByVal bEnabled As Boolean)

        If CamControl1.GetConnectionStatus = 3 And bEnabled Then
            RB_Refresh.Enabled = True
        Else
            RB_Refresh.Enabled = False
        End If
        RTB_AutoRefresh.Enabled = bEnabled
        RB_Navigation.Enabled = bEnabled
        RB_ZoomIn.Enabled = bEnabled
        RB_ZoomOut.Enabled = bEnabled
        RB_ToggleRotation.Enabled = bEnabled
        RB_SaveScreen2.Enabled = bEnabled
        RB_PrintScreen.Enabled = bEnabled
        RadRibbonBarCommandTab1.Enabled = bEnabled
        RadRibbonBarCommandTab2.Enabled = bEnabled
        RadRibbonBarCommandTab3.Enabled = bEnabled
        RTB_Laser.Enabled = bEnabled
        RTB_Light.Enabled = bEnabled

        If m_bLicenceOK And bEnabled Then
            RB_Licence.Enabled = bEnabled
        End If

    End Sub

    Private Sub m_IntroHelp_FlashPlayAgain() Handles m_IntroHelp.FlashPlayAgain
        DoPlayFlashAgain()
    End Sub

    ''' <summary>
    ''' When the video stops, the panel moves on to the first-start page with the skip link hidden.
    ''' </summary>
    Private Sub m_IntroHelp_FlashStopped() Handles m_IntroHelp.FlashStopped
        Dim urls As New ExplorerURLs("", "", "")

        If System.IO.File.Exists(My.Application.Info.DirectoryPath + "\intro\urls.xml") Then urls.Load(My.Application.Info.DirectoryPath + "\intro\urls.xml")

        m_IntroHelp.LinkLabel_Skip.Visible = False
        m_IntroHelp.Navigate(urls.FirstStartURL, "", True)

    End Sub

    Private Sub m_IntroHelp_QueryAdditionalURLInfos(ByRef strRetVal As String, ByVal bFirstStart As Boolean) Handles m_IntroHelp.QueryAdditionalURLInfos
        strRetVal = GetAdditionalURLInfos(bFirstStart)
    End Sub

    Private Function GetAdditionalURLInfos(ByVal bFirstStart As Boolean) As String
        Dim sb As New Text.StringBuilder
        With sb
            .Append("&app=")
            .Append("Presenter")
            .Append("&lang=")
            .Append("German")
            .Append("&sversion=")
            .Append(My.Application.Info.Version.ToString.Replace(".", ""))
            If bFirstStart Then
                .Append("&firststart=1")
            Else
                .Append("&firststart=0")
            End If
            .Append("&snr=")
            .Append(GetLastConnectedSerialnumber())
        End With

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Returns the trimmed "LastConnected" value, "0" if the value is missing, and an empty string
    ''' if the key itself is missing.
    ''' </summary>
    Private Function GetLastConnectedSerialnumber() As String
        Dim strLastSerialnumber, strRetVal As String
        Dim regKey As Microsoft.Win32.RegistryKey

        strLastSerialnumber = ""

        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Telratro\Sceye5\Sceye_Service", False)
        If Not regKey Is Nothing Then
            strRetVal = CStr(regKey.GetValue("LastConnected", "0"))
            strLastSerialnumber = strRetVal.Trim
            regKey.Close()
        End If

        Return strLastSerialnumber

    End Function

    ''' <summary>
    ''' "abort=1" cancels the navigation, marks the panel as open and toggles it towards the centre
    ''' of RB_Help with a 10x10 rectangle. "showvideoagain=1" cancels the navigation and replaces
    ''' any pending replay timer with a fresh one-second timer. Any other URL is allowed.
    ''' </summary>
    Private Sub m_IntroHelp_QueryNavigate(ByRef bCancel As Boolean, ByVal strURL As String) Handles m_IntroHelp.QueryNavigate
        If strURL.Contains("abort=1") Then
            bCancel = True

            Dim ptOpenClose As Point
            Dim rClose As Rectangle

            ptOpenClose = RB_Help.ControlBoundingRectangle.Location + New Size(RB_Help.ControlBoundingRectangle.Width / 2, RB_Help.ControlBoundingRectangle.Height / 2)
            rClose = New Rectangle(New Point(0, 0), New Size(10, 10))
            m_IntroHelp.m_bOpened = True
            m_IntroHelp.ToggleVisibility(ptOpenClose, rClose, False)
        ElseIf strURL.Contains("showvideoagain=1") Then
            bCancel = True

            If Not m_tmrFlashPlayAgain Is Nothing Then
                Try
                    m_tmrFlashPlayAgain.Enabled = False
                    m_tmrFlashPlayAgain.Dispose()
                Catch ex As Exception

                End Try
            End If
            m_tmrFlashPlayAgain = New Windows.Forms.Timer
            m_tmrFlashPlayAgain.Interval = 1000
            m_tmrFlashPlayAgain.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Panel1 comes to the front while the intro panel is visible and goes to the back otherwise.
    ''' Buttons are disabled for as long as it is visible.
    ''' </summary>
    Private Sub m_IntroHelp_VisibilityChanged(ByVal bVisible As Boolean) Handles m_IntroHelp.VisibilityChanged

        If bVisible Then
            Form1.Panel1.BringToFront()
            Form1.Panel1.Visible = True
        Else
            Form1.Panel1.SendToBack()
            Form1.Panel1.Visible = False
        End If
        ToggleButtons(Not bVisible)

    End Sub

    Private Sub RB_Help2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Help2.Click
        If m_bExitcontrol Then Exit Sub

        ShowHelp()
    End Sub

    ''' <summary>
    ''' Sets the cursor on both Form1 and this form, so the hourglass shows over either window.
    ''' </summary>
    Private Sub m_IntroHelp_WaitCursor(ByVal bHourglass As Boolean) Handles m_IntroHelp.WaitCursor
        If bHourglass = True Then
            Form1.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Else
            Form1.Cursor = System.Windows.Forms.Cursors.Default
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Moves the viewer's scroll position by iDistance pixels along one axis. Direction.Unknown
    ''' matches no case and leaves the position unchanged.
    ''' </summary>
    Public Sub DoScroll(ByVal aDirection As Direction, ByVal iDistance As Integer, ByVal bClearQueue As Boolean)

        Dim pScrollPosition As Point

        Select Case aDirection
            Case Direction.Down
                Form1.BitmapViewer1.ScrollPosition = New Point(Form1.BitmapViewer1.ScrollPosition.X, Form1.BitmapViewer1.ScrollPosition.Y + iDistance)
            Case Direction.Up
                Form1.BitmapViewer1.ScrollPosition = New Point(Form1.BitmapViewer1.ScrollPosition.X, Form1.BitmapViewer1.ScrollPosition.Y - iDistance)
            Case Direction.Left
                pScrollPosition = Form1.BitmapViewer1.ScrollPosition
                Form1.BitmapViewer1.ScrollPosition = New Point(Form1.BitmapViewer1.ScrollPosition.X - iDistance, Form1.BitmapViewer1.ScrollPosition.Y)
            Case Direction.Right
                pScrollPosition = Form1.BitmapViewer1.ScrollPosition
                Form1.BitmapViewer1.ScrollPosition = New Point(Form1.BitmapViewer1.ScrollPosition.X + iDistance, Form1.BitmapViewer1.ScrollPosition.Y)
        End Select

    End Sub

    Private Sub ScreenControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    End Sub

    ''' <summary>
    ''' With no image shown, a frame is fetched first, but only when the camera status is 3;
    ''' otherwise the method goes straight to the end. The page range is fixed at 1 to 1, and the
    ''' focus timer stays off until EndPrint turns it back on.
    ''' </summary>
    Private Sub RB_PrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_PrintScreen.Click
        If Form1.BitmapViewer1.Image Is Nothing Then
            If CamControl1.GetConnectionStatus <> 3 Then
                GoTo funcEnd
            End If
            RefreshMainframe()
        End If

        Timer_CaptureFocus.Enabled = False

        PrintDialog1.AllowSomePages = False

        PrintDialog1.PrinterSettings.FromPage = 1
        PrintDialog1.PrinterSettings.ToPage = 1
        PrintDialog1.PrinterSettings.MinimumPage = 1
        PrintDialog1.PrinterSettings.MaximumPage = 1

        If PrintDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ImagePrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings

            ImagePrintDocument1.ScaleMode = CType(2, PrintScaleMode)
            ImagePrintDocument1.Print()
        End If
funcEnd:
    End Sub

    ''' <summary>
    ''' Copies the viewer bitmap at 156 dpi, works out its printed size in hundredths of an inch,
    ''' and centres it on the page less the page offsets and hard margins. Example: 1536 pixels wide
    ''' give 10 inches, that is 1000; on an 850-wide page the left margin is max(-75, 0) = 0.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim LMargin As Integer = e.PageBounds.Left
        Dim TMargin As Integer = e.PageBounds.Top
        Dim Wsize As Integer = e.PageBounds.Width
        Dim Hsize As Integer = e.PageBounds.Height

        Dim bm As System.Drawing.Bitmap
        bm = Form1.BitmapViewer1.Image
        Dim bm2 As New Drawing.Bitmap(bm.Width(), bm.Height(), Drawing.Imaging.PixelFormat.Format24bppRgb)

        Try
            bm2.SetResolution(156, 156)
            Dim g As Drawing.Graphics = Drawing.Graphics.FromImage(bm2)
            g.DrawImage(bm, New Drawing.Point(0, 0))
            g.Dispose()

            Dim iPageWidth As Integer = pixel2inch(bm2.Width, bm2.VerticalResolution) * 100
            Dim iPageHeight As Integer = pixel2inch(bm2.Height, bm2.HorizontalResolution) * 100
            Dim iOffsetX As Integer = CInt(e.PageSettings.HardMarginX)
            Dim iOffsetY As Integer = CInt(e.PageSettings.HardMarginY)

            Using graph As Drawing.Graphics = e.Graphics
                Wsize = Wsize - LMargin
                Hsize = Hsize - TMargin

                Dim marginLeft As Integer = Math.Max(CInt((Wsize - iPageWidth) / 2), 0)
                Dim marginTop As Integer = Math.Max(CInt((Hsize - iPageHeight) / 2), 0)

                graph.DrawImage(bm2, marginLeft + LMargin - iOffsetX, marginTop + TMargin - iOffsetY)
            End Using
        Finally
            bm2.Dispose()
        End Try

        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Rounds to whole inches with CInt. Example: 1536 pixels at 156 dpi are about 9.85, which
    ''' becomes 10.
    ''' </summary>
    Private Function pixel2inch(ByVal iPixel As Integer, ByVal dpi As Integer) As Integer
        Return CInt(iPixel / dpi)
    End Function

    Private Function inch2pixel(ByVal iInch As Integer, ByVal dpi As Integer) As Integer
        Return iInch * dpi
    End Function

    Private Sub ImagePrintDocument1_EndPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles ImagePrintDocument1.EndPrint
        Timer_CaptureFocus.Enabled = True
    End Sub

    ''' <summary>
    ''' Puts the viewer image onto a white canvas of the same size, after scaling it down so that
    ''' twice the hard margin fits across. Example: width 1536 and HardMarginX 25 give ratio
    ''' (1536-50)/1536, about 0.967. Page margins are set to zero.
    ''' </summary>
    Private Sub ImagePrintDocument1_GetImage(ByVal sender As System.Object, ByVal e As Atalasoft.Imaging.WinControls.PrintImageEventArgs) Handles ImagePrintDocument1.GetImage

        e.PageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)

        Using tmpImage As Atalasoft.Imaging.AtalaImage = Atalasoft.Imaging.AtalaImage.FromBitmap(CType(Form1.BitmapViewer1.Image.Clone, System.Drawing.Bitmap))
            Dim tmpImageSize As New Size(tmpImage.Width, tmpImage.Height)
            Dim imageFlattened As Atalasoft.Imaging.AtalaImage

            imageFlattened = New Atalasoft.Imaging.AtalaImage(tmpImageSize.Width, tmpImageSize.Height, CType(137224, Atalasoft.Imaging.PixelFormat))
            imageFlattened.FillRectangle(New Rectangle(0, 0, tmpImageSize.Width, tmpImageSize.Height), System.Drawing.Color.White)

            If tmpImage.Width >= tmpImageSize.Width Then
                Dim ratioX As Double

                ' 2f als float entspricht dem HardMarginX des PrintSettings.
                ' dabei ist zu beachten, dass die Grenzwerte für den Drucker sich auf 1/100 Zoll
                ' beziehen. Der Rand ist folglich im maximalen Falle 2,00 Zoll, im normalen per Default 1,27 Zoll
                Try
                    ratioX = (tmpImageSize.Width - (2.0F * e.PageSettings.HardMarginX)) / CDbl(tmpImage.Width)
                Catch ex As Exception
                    ratioX = 1
                End Try

                Dim tmpImageAspectSize As New Size(tmpImage.Width * ratioX, tmpImage.Height * ratioX)
                Dim r As ResampleCommand = New Atalasoft.Imaging.ImageProcessing.ResampleCommand(tmpImageAspectSize, CType(2, ResampleMethod))
                Dim tmpImageSized As Atalasoft.Imaging.AtalaImage = Nothing
                ' For the two listed pixel formats the image is first converted to the canvas
                ' format before resampling; other formats are resampled as they are.
                If tmpImage.PixelFormat = CType(196865, Atalasoft.Imaging.PixelFormat) Or tmpImage.PixelFormat = CType(198659, Atalasoft.Imaging.PixelFormat) Then
                    tmpImageSized = r.Apply(tmpImage.GetChangedPixelFormat(CType(137224, Atalasoft.Imaging.PixelFormat))).Image
                Else
                    tmpImageSized = r.Apply(tmpImage).Image
                End If
                tmpImageSized.Draw(imageFlattened.GetGraphics, New Rectangle(0, 0, tmpImageSized.Width, tmpImageSized.Height))
                If Not tmpImageSized Is Nothing Then tmpImageSized.Dispose()
                tmpImageSized = Nothing
            Else
                tmpImage.Draw(imageFlattened.GetGraphics, New Rectangle(CInt((tmpImageSize.Width - tmpImage.Width) / 2), CInt((tmpImageSize.Height - tmpImage.Height) / 2), tmpImage.Width, tmpImage.Height))
            End If

            e.Image = imageFlattened
            tmpImageSize = Nothing
        End Using

        e.HasMorePages = False

    End Sub

    Private Sub m_tmrFlashPlayAgain_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_tmrFlashPlayAgain.Tick
        m_tmrFlashPlayAgain.Enabled = False
        DoPlayFlashAgain()
    End Sub

    ''' <summary>
    ''' Stops the video with the flash event flag cleared both before and after VStop. It then waits
    ''' about 700 ms in seven 100 ms steps, handling pending messages after each step, before
    ''' playing intro\welcome.SWF from the program folder.
    ''' </summary>
    Private Sub DoPlayFlashAgain()
        m_IntroHelp.m_bFireFlashEvent = False

        m_IntroHelp.VStop()
        m_IntroHelp.m_bFireFlashEvent = False

        Threading.Thread.Sleep(100)
        Application.DoEvents()

        Threading.Thread.Sleep(100)
        Application.DoEvents()

        Threading.Thread.Sleep(100)
        Application.DoEvents()

        Threading.Thread.Sleep(100)
        Application.DoEvents()

        Threading.Thread.Sleep(100)
        Application.DoEvents()

        Threading.Thread.Sleep(100)
        Application.DoEvents()

        Threading.Thread.Sleep(100)
        Application.DoEvents()

        m_IntroHelp.VPlay(My.Application.Info.DirectoryPath + "\intro\welcome.SWF")
    End Sub

    ''' <summary>
    ''' On status 3 the frame size is checked again for the possibly new camera before capture is
    ''' enabled. Any other status disables capture.
    ''' </summary>
    Private Sub CamControl1_ConnectionStatusChanged(ByVal OldStatus As Long, ByVal NewStatus As Long) Handles CamControl1.ConnectionStatusChanged
        If m_bExitcontrol Then Exit Sub

        If NewStatus = 3 Then
            InitCaptureSize()
            ToggleCapture(True)
        Else
            ToggleCapture(False)
        End If

    End Sub

    ''' <summary>
    ''' Applies a licence result reported by the camera control through the same states as a manual
    ''' registration.
    ''' </summary>
    Private Sub CamControl1_ReRegisterUserLicence(ByVal status As Integer) Handles CamControl1.ReRegisterUserLicence
        If m_bExitcontrol Then Exit Sub

        HandleUserRegistration(status)
    End Sub

End Class

' Exposes camera settings and status to COM hosts. Each call is either passed to the embedded
' AxSC_MVCam11 control while holding m_objSyncLockOCXCall, or stored in m_CamMenuUserSettings
' while holding m_objSyncLockCamMenuUserSettings. Sound, book mode, white balance, resolution and
' app name are only written to the settings object here; StartLive calls DoSyncSettings before and
' after going live. CheckCamLimitations classifies the connected camera from its cached serial
' number string, adjusts menu items and clamps stored settings. SyncSettingsToMenu then mirrors a
' settings object onto check marks and button images, and applies the host's hide list last. Every
' public entry point first logs its own name, and the three OCX camera events are re-raised to the
' host.
Imports System.Threading
Imports System.Windows.Forms.ToolStripItem
Imports System.Reflection
Imports System.Runtime.InteropServices


Partial Public Class CamControl
    Inherits UserControl

    ''' <summary>
    ''' Passes the mode straight to the OCX and returns the OCX's own result code unchanged; nothing
    ''' is stored in m_CamMenuUserSettings.
    ''' </summary>
    <ComVisible(True)> _
    Public Function SetSaveColorMode(ByVal iSaveColorMode As Integer) As Integer

        ' GetCurrentMethod.Name gives the running method's own name, so the log line here reads
        ' "SetSaveColorMode" with no hand-written string to keep in step.
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)

        ' Every forwarding call takes this same lock, so only one thread at a time enters
        ' AxSC_MVCam11 through these methods.
        SyncLock (m_objSyncLockOCXCall)

            SetSaveColorMode = AxSC_MVCam11.SetSaveColorMode(iSaveColorMode)
        End SyncLock
    End Function

    ''' <summary>
    ''' Stores the resolution choice in the settings object and never calls the OCX; the result is
    ''' always 0, whatever the input.
    ''' </summary>
    <ComVisible(True)> _
    Public Function SetSaveDPI(ByVal iSaveDPI As Integer) As Integer

        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)

        SyncLock (m_objSyncLockCamMenuUserSettings)
            Select Case iSaveDPI
                Case 100
                    m_CamMenuUserSettings.Resolution = CamMenuSettings.RESOLUTION_STATES.DPI100
                Case 200
                    m_CamMenuUserSettings.Resolution = CamMenuSettings.RESOLUTION_STATES.DPI200
                Case 300
                    m_CamMenuUserSettings.Resolution = CamMenuSettings.RESOLUTION_STATES.DPI300
                Case 400
                    m_CamMenuUserSettings.Resolution = CamMenuSettings.RESOLUTION_STATES.DPI400
                ' Any other number falls back to 300 dpi, so 0, 150 or 600 all store DPI300. A
                ' stored DPI400 can later be lowered to DPI300 by CheckCamLimitations when the
                ' camera is A3 or 5MP.
                Case Else
                    m_CamMenuUserSettings.Resolution = CamMenuSettings.RESOLUTION_STATES.DPI300
            End Select

        End SyncLock
        Return 0
    End Function

    <ComVisible(True)> _
    Public Sub SetSpecialFeatures(ByVal index As Long, ByVal Value As Long)

        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)

        If index <> 11 And index <> 13 And index <> 200 And index <> 20000 Then ' the following features are only used in the menu: 11 (Sound), 13 (Bookmode), 200 (White balance,), 20000 (Size of the menu ocx)
            SyncLock (m_objSyncLockOCXCall)
                ' CInt narrows both Long arguments. An index or value outside the Integer range
                ' raises OverflowException here, before the OCX is reached.
                AxSC_MVCam11.SetSpecialFeatures(CInt(index), CInt(Value))
            End SyncLock
        Else
            If index = 11 Then
                ' Only 0 means off; any other value, for example 5 or -1, stores SOUND_ON.
                If Value = 0 Then
                    SyncLock (m_objSyncLockCamMenuUserSettings)
                        m_CamMenuUserSettings.Sound = CamMenuSettings.SOUND_STATES.SOUND_OFF
                    End SyncLock
                Else
                    SyncLock (m_objSyncLockCamMenuUserSettings)
                        m_CamMenuUserSettings.Sound = CamMenuSettings.SOUND_STATES.SOUND_ON
                    End SyncLock
                End If
            ElseIf index = 13 Then
                ' Same rule as sound: 0 is off and every nonzero value is on.
                If Value = 0 Then
                    SyncLock (m_objSyncLockCamMenuUserSettings)
                        m_CamMenuUserSettings.Bookmode = CamMenuSettings.BOOKMODE_STATES.BOOKMODE_OFF
                    End SyncLock
                Else
                    SyncLock (m_objSyncLockCamMenuUserSettings)
                        m_CamMenuUserSettings.Bookmode = CamMenuSettings.BOOKMODE_STATES.BOOKMODE_ON
                    End SyncLock
                End If
            ElseIf index = 200 Then
                If Value = 0 Then
                    ' Unlike sound and book mode, the white balance menu item is updated right
                    ' away, and its Tag holds 0 or 1 to match. These control changes run on the
                    ' calling thread, outside the lock.
                    AutomWeißabgleichToolStripMenuItem.Tag = 0
                    AutomWeißabgleichToolStripMenuItem.Checked = False
                    SyncLock (m_objSyncLockCamMenuUserSettings)
                        m_CamMenuUserSettings.WhiteBalance = CamMenuSettings.WHITEBALANCE_STATES.WHITEBALANCE_OFF
                    End SyncLock
                Else
                    AutomWeißabgleichToolStripMenuItem.Tag = 1
                    AutomWeißabgleichToolStripMenuItem.Checked = True
                    SyncLock (m_objSyncLockCamMenuUserSettings)
                        ' Any nonzero value stores WHITEBALANCE_ON_HISO in particular.
                        ' SyncSettingsToMenu treats every state above WHITEBALANCE_OFF as checked.
                        m_CamMenuUserSettings.WhiteBalance = CamMenuSettings.WHITEBALANCE_STATES.WHITEBALANCE_ON_HISO
                    End SyncLock
                End If
            ElseIf index = 20000 Then
                ' Only a value of 0 acts. A nonzero value does nothing, so once this method sets
                ' the flag, it never clears it.
                If Value = 0 Then
                    m_bDisableSetMenuWidthOnResizeEvents = True
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Blocks the caller for at least 240 ms in total, in four 60 ms sleeps. DoEvents pumps pending
    ''' window messages before each sleep, so UI handlers and re-entrant calls can run in between.
    ''' </summary>
    <ComVisible(True)> _
    Public Sub StartLive()

        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Application.DoEvents()
        Thread.Sleep(60)
        ' Settings are synced before starting live. Only the StartLive call below holds the OCX
        ' lock; DoSyncSettings runs outside it.
        DoSyncSettings()
        Application.DoEvents()
        Thread.Sleep(60)
        SyncLock (m_objSyncLockOCXCall)
            AxSC_MVCam11.StartLive()
        End SyncLock
        Application.DoEvents()
        Thread.Sleep(60)
        ' Settings are synced a second time once live mode is running.
        DoSyncSettings()
        Application.DoEvents()
        Thread.Sleep(60)
    End Sub

    <ComVisible(True)> _
    Public Sub StopLive()

        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)

        SyncLock (m_objSyncLockOCXCall)
            AxSC_MVCam11.StopLive()
        End SyncLock
    End Sub

    ''' <summary>
    ''' The three ByRef arguments are filled in by the OCX call and returned to the caller through
    ''' the same variables.
    ''' </summary>
    <ComVisible(True)> _
    Public Sub GetCameraDetails(ByRef P_ID As Integer, ByRef firmware As Integer, ByRef serialnumber As Integer)

        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)

        SyncLock (m_objSyncLockOCXCall)
            AxSC_MVCam11.GetCameraDetails(P_ID, firmware, serialnumber)
        End SyncLock
    End Sub

    <ComVisible(True)> _
    Public Function SetSelection(ByVal left As Short, ByVal right As Short, ByVal top As Short, ByVal bottom As Short) As Integer

        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)

        SyncLock (m_objSyncLockOCXCall)
            SetSelection = AxSC_MVCam11.SetSelection(left, right, top, bottom)
        End SyncLock
    End Function

    <ComVisible(True)> _
    Public Sub SetShutterWidth(ByVal iValue As Short)

        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)

        SyncLock (m_objSyncLockOCXCall)
            AxSC_MVCam11.SetShutterWidth(iValue)
        End SyncLock
    End Sub


    <ComVisible(True)> _
    Public Sub SetAutoDetectionSensibility(ByVal iSensibility As Integer)
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)

        ' Only 1 to 20 is accepted. A value of 0 or 21 is dropped silently, and nothing tells the
        ' caller.
        If (iSensibility > 0 And iSensibility <= 20) Then
            SyncLock (m_objSyncLockOCXCall)
                AxSC_MVCam11.SetAutoDetectionSensibility(iSensibility)
            End SyncLock
        End If
    End Sub

    <ComVisible(True)> _
    Public Function GetAutoDetectionSensibility() As Integer
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)
        ' This 0 is always overwritten by the OCX result. If the OCX call throws, the exception
        ' reaches the caller instead of returning 0.
        GetAutoDetectionSensibility = 0

        SyncLock (m_objSyncLockOCXCall)
            GetAutoDetectionSensibility = AxSC_MVCam11.GetAutoDetectionSensibility()
        End SyncLock
    End Function

    <ComVisible(True)> _
    Public Sub SetAppName(ByVal strAppName As String)
        ' The name is stored twice: in the settings object under its lock, and in m_strAppName
        ' without a lock. ShowMenu also writes m_strAppName but not the settings copy.
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)

        SyncLock (m_objSyncLockCamMenuUserSettings)
            m_CamMenuUserSettings.AppName = strAppName
        End SyncLock

        m_strAppName = strAppName
    End Sub

    <ComVisible(True)> _
    Public Function GetLaserStatus() As Integer
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)
        ' Returns the OCX value unchanged, with no check of m_bCamInitialized.
        GetLaserStatus = AxSC_MVCam11.GetLaserStatus()
    End Function

    <ComVisible(True)> _
        Public Function GetLEDStatus() As Integer
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)
        GetLEDStatus = AxSC_MVCam11.GetLEDStatus()
    End Function

    <ComVisible(True)> _
    Public Sub LEDSwitch(ByVal status As Integer)
        ' Passes status unchanged to LightSwitch, and returns nothing to the caller.
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)
        LightSwitch(status)
    End Sub


    <ComVisible(True)> _
    Public Sub SetMenuFontSize(ByVal iFontSize As Integer)
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)
    End Sub

    <ComVisible(True)> _
     Public Function GetSerialNumberString() As String
        ' Maps Nothing to an empty string so COM callers always get a string back. The result is
        ' the same as GetLastConnectedSerialNumberString.
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)
        If (Not m_strInternalLastConnectedSerialNumberString Is Nothing) Then
            GetSerialNumberString = m_strInternalLastConnectedSerialNumberString
        Else
            GetSerialNumberString = ""
        End If
    End Function

    <ComVisible(True)> _
        Public Function GetLastConnectedSerialNumber() As Integer
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)
        ' Returns the cached value without asking the OCX.
        GetLastConnectedSerialNumber = m_iInternalLastConnectedSerialNumber
    End Function

    <ComVisible(True)> _
        Public Function GetLastConnectedFirmware() As Integer
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)
        GetLastConnectedFirmware = m_iInternalLastConnectedFirmware
    End Function

    <ComVisible(True)> _
    Public Function GetLastConnectedSerialNumberString() As String
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)
        If (Not m_strInternalLastConnectedSerialNumberString Is Nothing) Then
            GetLastConnectedSerialNumberString = m_strInternalLastConnectedSerialNumberString
        Else
            GetLastConnectedSerialNumberString = ""
        End If
    End Function

    <ComVisible(True)> _
    Public Function GetAutoDetection() As Integer
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)
        ' Before the camera is initialized, this returns 0 without calling the OCX.
        GetAutoDetection = 0
        If (m_bCamInitialized) Then
            GetAutoDetection = AxSC_MVCam11.GetAutoDetection()
        End If
    End Function

    ''' <summary>
    ''' Classifies the connected camera from its cached serial number string into three groups: A3,
    ''' mono/pro and 5MP. For each group it hides, shows, enables or disables menu items, stores 0/1
    ''' in the m_iInternal* flags and clamps stored settings the camera cannot use.
    ''' </summary>
    Private Sub CheckCamLimitations()
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)

        ' Before initialization nothing changes: menu items, flags and settings keep their current
        ' state.
        If Not m_bCamInitialized Then
            Return
        End If

        Dim bA3 As Boolean = False
        Dim bMonoPro As Boolean = False
        Dim b5MP As Boolean = False

        ' A missing serial string, one that is not 16 characters long, or any exception swallowed
        ' below leaves all three flags False. The camera is then handled as a standard color
        ' camera.
        If Not m_strInternalLastConnectedSerialNumberString Is Nothing Then
            Try
                Dim strCamSerialnumber As String = m_strInternalLastConnectedSerialNumberString
                If strCamSerialnumber.Length = 16 Then
                    'Check for A3 Camera:
                    Dim strTemp As String
                    ' Takes the two characters at zero-based positions 9 and 10. For a
                    ' 16-character string whose characters there are "71", bA3 becomes True.
                    strTemp = strCamSerialnumber.Substring(9, 2)
                    If (strTemp = "70" Or strTemp = "71" Or strTemp = "72") Then
                        bA3 = True
                    End If

                    'Mono/Pro Cam?
                    'Serialnumbers (find all mono serialnumbers, all other cams are color cams):
                    '51G
                    '51M
                    '52G
                    '52M
                    If strCamSerialnumber.StartsWith("SC_51G") Or strCamSerialnumber.StartsWith("SC_51M") Or strCamSerialnumber.StartsWith("SC_52G") Or strCamSerialnumber.StartsWith("SC_52M") Then
                        ' Because of the ElseIf, a string matching a mono prefix is never checked
                        ' against the 5MP prefixes, so bMonoPro and b5MP are never both True.
                        bMonoPro = True

                    '5MP Cams
                    '51S
                    '52S
                    ElseIf strCamSerialnumber.StartsWith("SC_51S") Or strCamSerialnumber.StartsWith("SC_52S") Then
                        b5MP = True
                    End If

                End If
            Catch exc As Exception
            End Try
        End If

        ' Each property is checked before it is written, so controls already in the wanted state
        ' are not assigned again.
        If bA3 Then
            m_iInternalA3Cam = 1
            If DPI400ToolstripMenuItem.Visible = True Then
                DPI400ToolstripMenuItem.Visible = False 'A3cams can't capture in 400dpi
            End If
            ' The orientation button is shown only for A3 cameras; for every other camera it is
            ' hidden further down.
            If MainMenuButton_Orientation.Visible = False Then
                MainMenuButton_Orientation.Visible = True
            End If

            If DPI400ToolstripMenuItem.Enabled = True Then
                DPI400ToolstripMenuItem.Enabled = False
            End If

            ' Lowers a stored 400 dpi to 300 dpi, so a DPI400 value set earlier through SetSaveDPI
            ' is not kept for an A3 camera.
            SyncLock (m_objSyncLockCamMenuUserSettings)
                If m_CamMenuUserSettings.Resolution = CamMenuSettings.RESOLUTION_STATES.DPI400 Then
                    m_CamMenuUserSettings.Resolution = CamMenuSettings.RESOLUTION_STATES.DPI300
                    'Changed to 300dpi, because A3 cam!
                End If
            End SyncLock

        Else
            m_iInternalA3Cam = 0
            ' A 5MP camera keeps the 400 dpi item visible but disabled, and its stored resolution
            ' is clamped in the same way as for A3.
            If b5MP Then
                If DPI400ToolstripMenuItem.Enabled = True Then
                    DPI400ToolstripMenuItem.Enabled = False
                End If

                SyncLock (m_objSyncLockCamMenuUserSettings)
                    If m_CamMenuUserSettings.Resolution = CamMenuSettings.RESOLUTION_STATES.DPI400 Then
                        m_CamMenuUserSettings.Resolution = CamMenuSettings.RESOLUTION_STATES.DPI300
                        'Changed to 300dpi, because 5MP cam!
                    End If
                End SyncLock
            Else
                ' Both Enabled and Visible are restored here, so an item hidden while an A3 camera
                ' was connected is shown again, unless the host's hide list holds it.
                If DPI400ToolstripMenuItem.Enabled = False Then
                    DPI400ToolstripMenuItem.Enabled = True
                End If
                If DPI400ToolstripMenuItem.Visible = False And Not IsItemInDisabledMenuItemList("400DPI") Then
                    DPI400ToolstripMenuItem.Visible = True
                End If
            End If

            If MainMenuButton_Orientation.Visible = True Then
                MainMenuButton_Orientation.Visible = False
            End If
        End If

        ' A mono/pro camera disables the color item and moves a stored color mode to greyscale. A
        ' stored black-and-white mode is left as it is.
        If bMonoPro Then

            If FarbeToolStripMenuItem.Enabled = True Then
                FarbeToolStripMenuItem.Enabled = False
            End If


            SyncLock (m_objSyncLockCamMenuUserSettings)
                If m_CamMenuUserSettings.Colormode = CamMenuSettings.COLORMODE_STATES.COLORMODE_COLOR Then
                    m_CamMenuUserSettings.Colormode = CamMenuSettings.COLORMODE_STATES.COLORMODE_GREYSCALE
                End If
            End SyncLock

            m_iInternalMonoPro = 1
        Else
            If FarbeToolStripMenuItem.Enabled = False Then
                FarbeToolStripMenuItem.Enabled = True
            End If

            m_iInternalMonoPro = 0
        End If

        ' These flags are kept as 0/1 integers, set on every call that gets past the
        ' initialization check.
        If b5MP Then
            m_iInternal5MP = 1
        Else
            m_iInternal5MP = 0
        End If

        SyncLock (m_objSyncLockCamMenuUserSettings)
            If (m_CamMenuUserSettings.Resolution = CamMenuSettings.RESOLUTION_STATES.DPI400) And (bA3 = True) Then

                m_CamMenuUserSettings.Resolution = CamMenuSettings.RESOLUTION_STATES.DPI300
            End If

            ' Any camera that is not A3 is reset to PORTRAIT, which fits the orientation button
            ' being hidden for such cameras.
            If (m_CamMenuUserSettings.Orientation <> CamMenuSettings.ORIENTATION_STATES.PORTRAIT) And (bA3 = False) Then

                m_CamMenuUserSettings.Orientation = CamMenuSettings.ORIENTATION_STATES.PORTRAIT
            End If
        End SyncLock
    End Sub


    ''' <summary>
    ''' Copies a settings object onto the menu. In each group the item for the stored state is
    ''' checked and the others are cleared, and the button image is replaced. The object is passed
    ''' ByRef but only read. A value that matches no case leaves that group's items as they were.
    ''' </summary>
    Private Sub SyncSettingsToMenu(ByRef aCamSettingsObject As CamMenuSettings)

        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)

        Select Case (aCamSettingsObject.Colormode)
            Case CamMenuSettings.COLORMODE_STATES.COLORMODE_COLOR
                MainMenuButton_Colormode.Image = ImageList1.Images.Item("color.png")
                FarbeToolStripMenuItem.Checked = True
                GraustufenToolStripMenuItem.Checked = False
                SchwarzWeißToolStripMenuItem.Checked = False
            Case CamMenuSettings.COLORMODE_STATES.COLORMODE_GREYSCALE
                MainMenuButton_Colormode.Image = ImageList1.Images.Item("greyscale.png")
                FarbeToolStripMenuItem.Checked = False
                GraustufenToolStripMenuItem.Checked = True
                SchwarzWeißToolStripMenuItem.Checked = False
            Case CamMenuSettings.COLORMODE_STATES.COLORMODE_BLACKWHITE
                MainMenuButton_Colormode.Image = ImageList1.Images.Item("blackwhite.png")
                FarbeToolStripMenuItem.Checked = False
                GraustufenToolStripMenuItem.Checked = False
                SchwarzWeißToolStripMenuItem.Checked = True
        End Select

        Select Case (aCamSettingsObject.Resolution)
            Case CamMenuSettings.RESOLUTION_STATES.DPI100
                MainMenuButton_Resolution.Image = ImageList1.Images.Item("100dpi.png")
                DPI100ToolstripMenuItem.Checked = True
                DPI200ToolstripMenuItem.Checked = False
                DPI300ToolstripMenuItem.Checked = False
                DPI400ToolstripMenuItem.Checked = False
            Case CamMenuSettings.RESOLUTION_STATES.DPI200
                MainMenuButton_Resolution.Image = ImageList1.Images.Item("200dpi.png")
                DPI100ToolstripMenuItem.Checked = False
                DPI200ToolstripMenuItem.Checked = True
                DPI300ToolstripMenuItem.Checked = False
                DPI400ToolstripMenuItem.Checked = False
            Case CamMenuSettings.RESOLUTION_STATES.DPI300
                MainMenuButton_Resolution.Image = ImageList1.Images.Item("300dpi.png")
                DPI100ToolstripMenuItem.Checked = False
                DPI200ToolstripMenuItem.Checked = False
                DPI300ToolstripMenuItem.Checked = True
                DPI400ToolstripMenuItem.Checked = False
            Case CamMenuSettings.RESOLUTION_STATES.DPI400
                MainMenuButton_Resolution.Image = ImageList1.Images.Item("400dpi.png")
                DPI100ToolstripMenuItem.Checked = False
                DPI200ToolstripMenuItem.Checked = False
                DPI300ToolstripMenuItem.Checked = False
                DPI400ToolstripMenuItem.Checked = True
        End Select


        Select Case (aCamSettingsObject.Filter)
            Case CamMenuSettings.FILTER_STATES.FILTER_OFF
                MainMenuButton_Filter.Image = ImageList1.Images.Item("Textfilter-off.png")
                FilterOnToolstripMenuItem.Checked = False
                FilterOffToolstripMenuItem.Checked = True
            Case CamMenuSettings.FILTER_STATES.FILTER_ON
                MainMenuButton_Filter.Image = ImageList1.Images.Item("Textfilter-on.png")
                FilterOnToolstripMenuItem.Checked = True
                FilterOffToolstripMenuItem.Checked = False
        End Select

        If aCamSettingsObject.AutoCrop = CamMenuSettings.AUTOCROP_STATES.AUTOCROP_OFF Then
            MainMenuButton_Autocrop.Image = ImageList1.Images.Item("Autoscan-off.png")
            AutoCrop_Off.Checked = True
            AutoCrop_On.Checked = False
            AutoCrop_On_Intelligent.Checked = False
            AutoCrop_On_Multi.Checked = False
        ElseIf (aCamSettingsObject.AutoCrop = CamMenuSettings.AUTOCROP_STATES.AUTOCROP_ON_ROUND_CORNERS) Or (aCamSettingsObject.AutoCrop = CamMenuSettings.AUTOCROP_STATES.AUTOCROP_ON_RECTANGLES) Then
            MainMenuButton_Autocrop.Image = ImageList1.Images.Item("Autoscan-on.png")
            AutoCrop_Off.Checked = False
            AutoCrop_On.Checked = True
            AutoCrop_On_Intelligent.Checked = False
            AutoCrop_On_Multi.Checked = False
        ElseIf aCamSettingsObject.AutoCrop = CamMenuSettings.AUTOCROP_STATES.AUTOCROP_ON_INTELLIGENT Then
            MainMenuButton_Autocrop.Image = ImageList1.Images.Item("Autoscan-on-intelligent_new.png")
            AutoCrop_Off.Checked = False
            AutoCrop_On.Checked = False
            AutoCrop_On_Intelligent.Checked = True
            AutoCrop_On_Multi.Checked = False
        ElseIf aCamSettingsObject.AutoCrop > CamMenuSettings.AUTOCROP_STATES.AUTOCROP_ON_INTELLIGENT Then
            MainMenuButton_Autocrop.Image = ImageList1.Images.Item("Autoscan-on-multi_new.png")
            AutoCrop_Off.Checked = False
            AutoCrop_On.Checked = False
            AutoCrop_On_Intelligent.Checked = False
            AutoCrop_On_Multi.Checked = True
        End If

        If aCamSettingsObject.Laser = CamMenuSettings.LASER_STATES.LASER_ON Then
            MainMenuButton_Laser.Image = ImageList1.Images.Item("Laser-on.png")
            LaserOnToolstripMenuItem.Checked = True
            LaserOffToolstripMenuItem.Checked = False
        ElseIf aCamSettingsObject.Laser = CamMenuSettings.LASER_STATES.LASER_OFF Then
            MainMenuButton_Laser.Image = ImageList1.Images.Item("Laser-off.png")
            LaserOnToolstripMenuItem.Checked = False
            LaserOffToolstripMenuItem.Checked = True
        End If


        If aCamSettingsObject.Light = CamMenuSettings.LIGHT_STATES.LIGHT_ON Then
            MainMenuButton_Light.Image = ImageList1.Images.Item("Light-on.png")
        ElseIf aCamSettingsObject.Light = CamMenuSettings.LIGHT_STATES.LIGHT_OFF Then
            MainMenuButton_Light.Image = ImageList1.Images.Item("Light-off.png")
        End If

        If (aCamSettingsObject.Brightness = CamMenuSettings.BRIGHTNESS_STATES.BRIGHTNESS_AUTO) Then
            AutobrightnessToolstripMenuItem.Checked = True
            CtrlBrightnessTrackbar.Visible = False
            ' With auto brightness on, the trackbar is hidden and reset to
            ' m_iInternalCurrentBrightnessValue. TrackBar.Value throws ArgumentOutOfRangeException
            ' if that value is outside the trackbar's Minimum to Maximum range.
            CtrlBrightnessTrackbar.Value = m_iInternalCurrentBrightnessValue
        Else
            AutobrightnessToolstripMenuItem.Checked = False
            CtrlBrightnessTrackbar.Visible = True
        End If

        ' With book mode on, the stored orientation is not shown; only the book mode item is
        ' checked and the book image is used.
        If (aCamSettingsObject.Bookmode = CamMenuSettings.BOOKMODE_STATES.BOOKMODE_OFF) Then
            Select Case (aCamSettingsObject.Orientation)
                Case CamMenuSettings.ORIENTATION_STATES.PORTRAIT
                    MainMenuButton_Orientation.Image = ImageList1.Images.Item("landscape.png")
                    NichtGedrehtToolStripMenuItem.Checked = True
                    LinksToolStripMenuItem.Checked = False
                    RechtsToolStripMenuItem.Checked = False
                    BüchermodusToolStripMenuItem.Checked = False
                Case CamMenuSettings.ORIENTATION_STATES.ROTATE270
                    MainMenuButton_Orientation.Image = ImageList1.Images.Item("Portrait-left.png")
                    NichtGedrehtToolStripMenuItem.Checked = False
                    LinksToolStripMenuItem.Checked = True
                    RechtsToolStripMenuItem.Checked = False
                    BüchermodusToolStripMenuItem.Checked = False
                Case CamMenuSettings.ORIENTATION_STATES.ROTATE90
                    MainMenuButton_Orientation.Image = ImageList1.Images.Item("Portrait-right.png")
                    NichtGedrehtToolStripMenuItem.Checked = False
                    LinksToolStripMenuItem.Checked = False
                    RechtsToolStripMenuItem.Checked = True
                    BüchermodusToolStripMenuItem.Checked = False
            End Select
        Else
            MainMenuButton_Orientation.Image = ImageList1.Images.Item("Bookmode.png")
            NichtGedrehtToolStripMenuItem.Checked = False
            LinksToolStripMenuItem.Checked = False
            RechtsToolStripMenuItem.Checked = False
            BüchermodusToolStripMenuItem.Checked = True
        End If

        If aCamSettingsObject.Sound = CamMenuSettings.SOUND_STATES.SOUND_ON Then
            MusikEinausToolStripMenuItem.Checked = True
        ElseIf aCamSettingsObject.Sound = CamMenuSettings.SOUND_STATES.SOUND_OFF Then
            MusikEinausToolStripMenuItem.Checked = False
        End If

        'White balance:
        If aCamSettingsObject.WhiteBalance > CamMenuSettings.WHITEBALANCE_STATES.WHITEBALANCE_OFF Then
            AutomWeißabgleichToolStripMenuItem.Checked = True
        Else
            AutomWeißabgleichToolStripMenuItem.Checked = False
        End If

        ' The host's hide list is applied last, so it overrides visibility set earlier. It only
        ' hides items, never shows them again. Entries are matched exactly, so "color" and unknown
        ' names have no effect, and a duplicate entry just hides the same item twice.
        For Each strTemp As String In m_colDisabledMenuItemList
            Select Case strTemp
                Case "COLOR"
                    FarbeToolStripMenuItem.Visible = False
                Case "GRAY"
                    GraustufenToolStripMenuItem.Visible = False
                Case "BLACKWHITE"
                    SchwarzWeißToolStripMenuItem.Visible = False
                Case "100DPI"
                    DPI100ToolstripMenuItem.Visible = False
                Case "200DPI"
                    DPI200ToolstripMenuItem.Visible = False
                Case "300DPI"
                    DPI300ToolstripMenuItem.Visible = False
                Case "400DPI"
                    DPI400ToolstripMenuItem.Visible = False
                Case "TEXTFILTER"
                    MainMenuButton_Filter.Visible = False
                Case "AUTOCROP"
                    MainMenuButton_Autocrop.Visible = False
                Case "LASER"
                    MainMenuButton_Laser.Visible = False
                Case "LIGHT"
                    MainMenuButton_Light.Visible = False
                Case "AUTOBRIGHTNESS"
                    AutobrightnessToolstripMenuItem.Visible = False
                Case "COLOR_GROUP"
                    MainMenuButton_Colormode.Visible = False
                Case "ORIENTATION_GROUP"
                    MainMenuButton_Orientation.Visible = False
                Case "BOOKMODE"
                    BüchermodusToolStripMenuItem.Visible = False
                Case "OPTIONS"
                    MainMenuButton_Options.Visible = False
                Case "SOUND"
                    MusikEinausToolStripMenuItem.Visible = False
                Case "AUTOWHITEBALANCE"
                    AutomWeißabgleichToolStripMenuItem.Visible = False
                Case "DPIGROUP"
                    MainMenuButton_Resolution.Visible = False
                Case "MULTIDETECTION"
                    AutoCrop_On_Multi.Visible = False
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Shows or hides the toolbar by setting row 0 of the layout to 34 or 0 pixels. It also
    ''' overwrites m_strAppName, but not the AppName kept in m_CamMenuUserSettings.
    ''' </summary>
    <ComVisible(True)> _
    Public Sub ShowMenu(ByVal bEnabled As Boolean, ByVal strAppName As String)
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)

        If bEnabled Then
            Me.TableLayoutPanel1.RowStyles(0).Height = 34
            Me.ToolStrip1.Visible = True
        Else
            Me.TableLayoutPanel1.RowStyles(0).Height = 0
            Me.ToolStrip1.Visible = False
        End If
        m_strAppName = strAppName
    End Sub

    ''' <summary>
    ''' Works the same way on row 3: 34 pixels shows the row, 0 collapses it.
    ''' </summary>
    <ComVisible(True)> _
    Public Sub ShowContrastSlider(ByVal bEnabled As Boolean)
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)

        If bEnabled Then
            Me.TableLayoutPanel1.RowStyles(3).Height = 34

        Else
            Me.TableLayoutPanel1.RowStyles(3).Height = 0
        End If
    End Sub

    ''' <summary>
    ''' Works the same way on row 4 of the layout.
    ''' </summary>
    <ComVisible(True)> _
    Public Sub ShowBrightnessSlider(ByVal bEnabled As Boolean)
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)

        If bEnabled Then
            Me.TableLayoutPanel1.RowStyles(4).Height = 34
        Else
            Me.TableLayoutPanel1.RowStyles(4).Height = 0
        End If
    End Sub

    <ComVisible(True)> _
    Public Function GetConnectionStatus() As Integer
        ' Returns the OCX status unchanged, without taking the OCX lock.
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)

        Return AxSC_MVCam11.GetConnectionStatus()
    End Function


    ''' <summary>
    ''' The three OCX events are passed on to the host as events with no arguments, so sender and
    ''' EventArgs are not forwarded.
    ''' </summary>
    Private Sub AxSC_MVCam11_CamClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxSC_MVCam11.CamClosed
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)

        RaiseEvent CamClosed()
    End Sub

    Private Sub AxSC_MVCam11_CamError(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxSC_MVCam11.CamError
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)

        RaiseEvent CamError()
    End Sub

    Private Sub AxSC_MVCam11_CamOpen(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxSC_MVCam11.CamOpen
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod.Name)

        RaiseEvent CamOpen()
    End Sub

End Class

' Wraps the embedded AxSC_MVCam11 control in COM-visible methods and keeps a shared
' CamMenuSettings object that holds the user's capture settings. Every call into AxSC_MVCam11 in
' this file runs under m_objSyncLockOCXCall, and every access to m_CamMenuUserSettings runs under
' m_objSyncLockCamMenuUserSettings. Most setters (light, laser, colour mode, auto detection,
' brightness, save parameters) only update the settings object and the menu widgets. Those values
' reach the control only when GetLastFrameExt copies them and pushes them in just before a
' capture. InitCameraExt is expected before captures, and ExitControl stops the timers, syncs
' settings and shuts the control down only if initialisation completed.
Imports System.Threading.Thread
Imports System.Threading
Imports System.Runtime.InteropServices
Imports sceye_menucam2.CamMenuSettings
Imports System.IO

Partial Public Class CamControl
    Inherits System.Windows.Forms.UserControl

    Public Event GetSettings As GetSettingsEventHandler
    Public Event SettingsSelected As SettingsSelectedEventHandler
    Public Event SettingsSelected2 As SettingsSelected2EventHandler
    Public Event NewObjectDetected As NewObjectDetectedEventHandler
    Public Event NotifyImageReady As NotifyImageReadyEventHandler
    Public Event NotifyImageReadyOnMemory As NotifyImageReadyOnMemoryEventHandler
    Public Event ReRegisterUserLicence As ReRegisterUserLicenceEventHandler
    Public Event CamClosed As CamClosedEventHandler
    Public Event CamOpen As CamOpenEventHandler
    Public Event CamError As CamErrorEventHandler
    Public Event ConnectionStatusChanged As ConnectionStatusChangedEventHandler
    Public Event Initialized As InitializedEventHandler
    Public Event LiveStreamOff As LiveStreamOffEventHandler
    Public Event LiveStreamOn As LiveStreamOnEventHandler
    Public Event SinglePageReady As SinglePageReadyEventHandler
    Public Event CaptureProgress As CaptureProgressEventHandler
    Public Event CamMouseDown As CamMouseDownEventHandler
    Public Event CamMouseUp As CamMouseUpEventHandler
    Public Event NotifyImageReadyOnMemory2 As NotifyImageReadyOnMemory2EventHandler

    ''' <summary>
    ''' Guards m_CamMenuUserSettings, which is read and written from the COM-visible methods and
    ''' swapped for a fresh object in the constructor.
    ''' </summary>
    Private m_objSyncLockCamMenuUserSettings As Object = New Object
    Private m_objSyncLockLightAndLaser As Object = New Object
    ''' <summary>
    ''' Serialises every call into AxSC_MVCam11, so no two threads enter the control at once through
    ''' these methods.
    ''' </summary>
    Private m_objSyncLockOCXCall As Object = New Object

    Public Sub New()

        ' Dieser Aufruf ist erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_bCamInitialized = False
        m_bDisableTimerOnExitControl = False
        m_bDisableSetMenuWidthOnResizeEvents = False
        m_bLastConnectedInfoRefreshed = False
        m_iInternalConnectionStatus = 0 ' not connected
        m_strAppName = ""
        CtrlContrastTrackbar1.Minimum = 0
        CtrlContrastTrackbar1.Maxmimun = 100
        Me.BackColor = Color.FromArgb(220, 220, 220)

        ' A value of -1 marks "no request yet"; SetContrast later replaces m_iContrastWish with a
        ' value clamped to 0..100.
        m_iContrastWish = -1
        m_iBrightnessWish = -1
        m_bWithAutoCropEvent = False
        ' The serial number and firmware start at -1 and the serial string starts empty, meaning
        ' no camera has been seen connected yet.
        m_iInternalLastConnectedSerialNumber = -1
        m_iInternalLastConnectedFirmware = -1
        m_strInternalLastConnectedSerialNumberString = ""
        m_iOldWidth = 0
        m_iOldHeight = 0
        SyncLock m_objSyncLockCamMenuUserSettings
            m_CamMenuUserSettings = New CamMenuSettings
        End SyncLock

        ' Windows Forms timers tick on the UI thread and start running here straight away;
        ' ExitControl disables both before shutting down.
        m_tmrSetMenuWidth = New System.Windows.Forms.Timer
        m_tmrSetMenuWidth.Interval = 500
        m_tmrSetMenuWidth.Enabled = True

        m_tmrCamMenuSettings = New System.Windows.Forms.Timer
        m_tmrCamMenuSettings.Interval = 300
        m_tmrCamMenuSettings.Enabled = True

        If Not (Parent Is Nothing) Then
            Me.BackColor = Parent.BackColor
            TableLayoutPanel1.BackColor = Me.BackColor
        End If
        ReloadLanguage()
        m_colDisabledMenuItemList = New Collection
    End Sub

    Sub WriteLog(strMessage As String)
     
    End Sub

    <System.Runtime.InteropServices.ComVisible(True)>
    Public Sub InitCameraExt(strLicenceName As String, strLicenceNumber As String)
        ' Each public entry point passes its own method name, found by reflection, to WriteLog.
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        ' The licence goes to the control first; m_bCamInitialized is set only after this call and
        ' the settings reload both return, so if either throws, ExitControl will not call into the
        ' control.
        SyncLock m_objSyncLockOCXCall
            AxSC_MVCam11.InitCameraExt(strLicenceName, strLicenceNumber)
        End SyncLock

        SyncLock m_objSyncLockCamMenuUserSettings
            m_CamMenuUserSettings.LoadFromReg()
        End SyncLock
        SetInfoText("")
        m_bCamInitialized = True
    End Sub


    <System.Runtime.InteropServices.ComVisible(True)>
    Public Sub ExitControl()
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        ' The timers are checked for Nothing before use, and any exception here is swallowed so
        ' shutdown always continues.
        Try
            If Not (Me.m_tmrSetMenuWidth Is Nothing) Then
                Me.m_tmrSetMenuWidth.Enabled = False
            End If
            If Not (Me.m_tmrCamMenuSettings Is Nothing) Then
                Me.m_tmrCamMenuSettings.Enabled = False
            End If

        Catch ex As Exception

        End Try
        ' Pending window messages are pumped and a short pause follows, letting timer ticks and UI
        ' work already queued finish before settings are synced.
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(100)
        DoSyncSettings()
        ' Set after DoSyncSettings, so the sync itself runs before the flag is raised.
        m_bDisableTimerOnExitControl = True
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(100)

        ' The control is shut down only once per initialisation; the flag is cleared afterwards,
        ' so a second ExitControl skips this block.
        If m_bCamInitialized Then

            SyncLock m_objSyncLockOCXCall
                Try
                    AxSC_MVCam11.ExitControl()
                Catch ex As Exception

                End Try
            End SyncLock

            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(100)
            m_bCamInitialized = False
        End If
    End Sub
    ''' <summary>
    ''' Capture mode 0 is passed to GetFrame here; GetFrameSync below passes 1. With Sound = 1 in
    ''' the settings, GetLastFrameExt turns these into 3 and 4.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)>
    Public Function GetFrameAsync(strFilename As String) As Integer
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Return GetFrame(strFilename, 0)
    End Function
    <System.Runtime.InteropServices.ComVisible(True)>
    Public Function GetFrameSync(strFilename As String) As Long
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Return GetFrame(strFilename, 1)
    End Function

    ''' <summary>
    ''' Returns the cached brightness value without calling into the control.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)>
    Public Function GetBrightness() As Integer
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Return m_iInternalCurrentBrightnessValue
    End Function
    ''' <summary>
    ''' Writes 23 + Filter * 32 to the control (Filter 2 gives 87). GetLastFrameExt then overwrites
    ''' it with Compression + 32 * Filter from its own settings copy, so the later value is the one
    ''' in effect at capture.
    ''' </summary>
    Private Function GetFrame(strFilename As String, iCaptureMode As Short) As Integer
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Dim iFilter As Integer
        SyncLock m_objSyncLockCamMenuUserSettings
            iFilter = Me.m_CamMenuUserSettings.Filter
        End SyncLock
        SyncLock m_objSyncLockOCXCall
            AxSC_MVCam11.SetSaveAddParam(23 + iFilter * 32)
        End SyncLock
        Return GetLastFrameExt(strFilename, iCaptureMode)
    End Function

    ''' <summary>
    ''' Builds sibling names by inserting _left and _right before the extension, e.g.
    ''' "D:\out\img.tif" gives "D:\out\img_left.tif" and "D:\out\img_right.tif". The path needs a
    ''' backslash and a dot after it; otherwise Substring throws.
    ''' </summary>
    Private Sub GetTwoPagesFilenames(strFilename As String, ByRef strFilename_Left As String, ByRef strFilename_Right As String)
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Dim iPos As Integer
        Dim iPos2 As Integer
        Dim strDir As String
        Dim strExt As String
        Dim strName As String

        iPos = strFilename.LastIndexOf("\")
        strDir = strFilename.Substring(0, iPos)
        iPos2 = strFilename.LastIndexOf(".")
        strExt = strFilename.Substring(iPos2)

        strName = strFilename.Substring(iPos + 1, iPos2 - iPos - 1)
        strFilename_Left = strDir & "\" & strName & "_left" & strExt
        strFilename_Right = strDir & "\" & strName & "_right" & strExt
    End Sub

    <System.Runtime.InteropServices.ComVisible(True)>
    Public Function GetLastFrameExt(strFilename As String, AddParam As Long) As Integer


        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Dim iOutput As Integer
        Dim strXFilename As String
        iOutput = -1

        ' String.Clone returns the same instance, so strXFilename refers to the same text as
        ' strFilename.
        strXFilename = CStr(strFilename.Clone)

        ' Existing files at the target path and at its _left and _right variants are deleted
        ' before capturing. Any exception here, including a malformed name, is swallowed and the
        ' capture still runs.
        Try


            Dim strFilename_Left As String
            Dim strFilename_Right As String
            strFilename_Left = ""
            strFilename_Right = ""
            GetTwoPagesFilenames(strFilename, strFilename_Left, strFilename_Right)


            If File.Exists(strXFilename) Then
                File.Delete(strXFilename)
            End If

            If File.Exists(strFilename_Left) Then
                File.Delete(strFilename_Left)
            End If

            If File.Exists(strFilename_Right) Then
                File.Delete(strFilename_Right)
            End If
        Catch ex As Exception

        End Try

        ' The settings are copied to a local object under the settings lock, and that lock is
        ' released before the control lock is taken. The two locks are never held together, and
        ' the capture uses one consistent snapshot.
        Dim camtmp As CamMenuSettings
        camtmp = New CamMenuSettings

        SyncLock m_objSyncLockCamMenuUserSettings
            m_CamMenuUserSettings.CloneTo(camtmp)

        End SyncLock

        'Make current settings available in the internal SC objects


        SyncLock m_objSyncLockOCXCall

            AxSC_MVCam11.SetAutoDetection(camtmp.AutoCrop)
            ' Resolution is scaled by 100, so a stored 3 becomes 300.
            AxSC_MVCam11.SetSaveDPI(camtmp.Resolution * 100)
            ' Compression sits in the low bits and Filter is multiplied by 32, e.g. Compression 5
            ' with Filter 2 gives 69; SetSaveAddParam decodes the same layout.
            AxSC_MVCam11.SetSaveAddParam(camtmp.Compression + 32 * camtmp.Filter)
            'Save to file
            If camtmp.Sound = 1 Then
                If AddParam = 0 Then
                    iOutput = AxSC_MVCam11.GetLastFrameExt2(strXFilename, 3)
                ElseIf AddParam = 1 Then
                    iOutput = AxSC_MVCam11.GetLastFrameExt2(strXFilename, 4)
                Else
                    iOutput = AxSC_MVCam11.GetLastFrameExt2(strXFilename, CInt(AddParam))
                End If
            Else
                iOutput = AxSC_MVCam11.GetLastFrameExt2(strXFilename, CInt(AddParam))
            End If

        End SyncLock
        ' Returns the control's result; the initial -1 is always replaced unless the control call
        ' throws, in which case the exception propagates.
        Return iOutput
    End Function

    ''' <summary>
    ''' The ByRef bounds are filled by the control, and its Integer result is widened to Long.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)>
    Public Function GetSelection(index As Integer, ByRef left As Integer, ByRef right As Integer, ByRef top As Integer, ByRef bottom As Integer) As Long
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Dim myout As Integer
        SyncLock m_objSyncLockOCXCall
            myout = AxSC_MVCam11.GetSelection(index, left, right, top, bottom)
        End SyncLock
        Return myout
    End Function

    <System.Runtime.InteropServices.ComVisible(True)>
    Public Function GetSerialNum() As Integer
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Return CInt(m_iSerialNumber)
    End Function


    ''' <summary>
    ''' All six ByRef outputs are filled directly by the control.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)>
    Public Sub GetServiceStatus(ByRef nInstances As Integer, ByRef ConnectionStatus As Integer, ByRef ButtonStatus As Integer, ByRef StreamRunning As Integer, ByRef FrameCounter As Integer, ByRef BadFrameCounter As Integer)
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        SyncLock m_objSyncLockOCXCall
            AxSC_MVCam11.GetServiceStatus(nInstances, ConnectionStatus, ButtonStatus, StreamRunning, FrameCounter, BadFrameCounter)
        End SyncLock
    End Sub

    <System.Runtime.InteropServices.ComVisible(True)>
    Public Function GetShutterWidth() As Integer
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Dim myout As Integer
        SyncLock m_objSyncLockOCXCall
            myout = AxSC_MVCam11.GetShutterWidth
        End SyncLock
        Return myout
    End Function


    <System.Runtime.InteropServices.ComVisible(True)>
    Public Function GetStatus() As Integer
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Dim myout As Integer
        SyncLock m_objSyncLockOCXCall
            myout = AxSC_MVCam11.GetStatus
        End SyncLock
        Return myout
    End Function

    ''' <summary>
    ''' Only stores the state in the settings object; nothing is sent to the control here.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)>
    Public Sub LaserSwitch(state As Integer)
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        SyncLock m_objSyncLockCamMenuUserSettings
            m_CamMenuUserSettings.Laser = state

        End SyncLock
    End Sub

    <System.Runtime.InteropServices.ComVisible(True)>
    Public Sub LightSwitch(state As Integer)
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        SyncLock m_objSyncLockCamMenuUserSettings
            m_CamMenuUserSettings.Light = state

        End SyncLock
    End Sub

    <System.Runtime.InteropServices.ComVisible(True)>
    Public Sub PauseStream()
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        SyncLock m_objSyncLockOCXCall
            AxSC_MVCam11.PauseStream()
        End SyncLock
    End Sub

    <System.Runtime.InteropServices.ComVisible(True)>
    Public Sub PerformReset()
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        SyncLock m_objSyncLockOCXCall
            AxSC_MVCam11.PerformReset()
        End SyncLock
    End Sub

    <System.Runtime.InteropServices.ComVisible(True)>
    Public Sub ProceedStream()
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        SyncLock m_objSyncLockOCXCall
            AxSC_MVCam11.ProceedStream()
        End SyncLock
    End Sub

    <System.Runtime.InteropServices.ComVisible(True)>
    Public Function RegisterUserLicence(strUserLicence As String) As Integer
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Dim myout As Integer
        SyncLock m_objSyncLockOCXCall
            myout = AxSC_MVCam11.RegisterUserLicence(strUserLicence)
        End SyncLock
        Return myout
    End Function


    <System.Runtime.InteropServices.ComVisible(True)>
    Public Sub SetAnimation(AnimationTime As Integer, AnimationDirection As Integer)
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        SyncLock m_objSyncLockOCXCall
            AxSC_MVCam11.SetAnimation(AnimationTime, AnimationDirection)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Stores the mode for the next capture; the auto-crop event flag becomes True only for modes 2
    ''' and 3, and every other value clears it.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)>
    Public Sub SetAutoDetection(status As Integer)
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        SyncLock m_objSyncLockCamMenuUserSettings
            m_CamMenuUserSettings.AutoCrop = status

            If status = 1 Then
                m_bWithAutoCropEvent = False
            ElseIf status = 2 Then
                m_bWithAutoCropEvent = True
            ElseIf status = 3 Then
                m_bWithAutoCropEvent = True
            ElseIf status = 4 Then
                m_bWithAutoCropEvent = False
            Else
                m_bWithAutoCropEvent = False
            End If

        End SyncLock
    End Sub


    <System.Runtime.InteropServices.ComVisible(True)>
    Public Sub SetAutoDetectionPauseObj(width As Integer, height As Integer, tolerance As Integer)
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        SyncLock m_objSyncLockOCXCall
            AxSC_MVCam11.SetAutoDetectionPauseObj(width, height, tolerance)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Any value is stored, but the trackbar follows only values below 28, so the special 65536
    ''' that SetBrightnessDelta checks for leaves it untouched.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)>
    Public Sub SetBrightness(brightness As Integer)
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        SyncLock m_objSyncLockCamMenuUserSettings
            m_CamMenuUserSettings.Brightness = brightness
            If brightness < 28 Then
                CtrlBrightnessTrackbar.Value = brightness
            End If

        End SyncLock
    End Sub

    ''' <summary>
    ''' Returns 0 without touching the control until InitCameraExt has completed; the Return inside
    ''' SyncLock still releases the lock.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)>
    Public Function GetAutobrightnessSteadyState() As Integer
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        If m_bCamInitialized Then
            SyncLock m_objSyncLockOCXCall
                Return AxSC_MVCam11.GetAutoBrightnessSteadyState()
            End SyncLock
        Else
            Return 0
        End If
    End Function


    ''' <summary>
    ''' Starts from the trackbar, or from the cached current brightness when the setting holds
    ''' 65536, and clamps the result to 1..27. Example: 25 + 5 gives 27, 3 - 5 gives 1. A delta of 0
    ''' leaves the setting unchanged, and the trackbar is then set to it.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)>
    Public Sub SetBrightnessDelta(iDelta As Integer)
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)

        SyncLock m_objSyncLockCamMenuUserSettings
            Dim iWork As Integer
            iWork = CtrlBrightnessTrackbar.Value
            If m_CamMenuUserSettings.Brightness = 65536 Then
                iWork = m_iInternalCurrentBrightnessValue
            End If

            If iDelta > 0 Then
                If iWork + iDelta < 28 Then
                    m_CamMenuUserSettings.Brightness = iWork + iDelta
                Else
                    m_CamMenuUserSettings.Brightness = 27
                End If
            End If
            If iDelta < 0 Then
                If iWork + iDelta < 1 Then
                    m_CamMenuUserSettings.Brightness = 1
                Else
                    m_CamMenuUserSettings.Brightness = iWork + iDelta
                End If
            End If
            CtrlBrightnessTrackbar.Value = m_CamMenuUserSettings.Brightness


        End SyncLock
    End Sub

    <System.Runtime.InteropServices.ComVisible(True)>
    Public Sub SetColorMode(colormode As Integer)
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        SyncLock m_objSyncLockCamMenuUserSettings
            m_CamMenuUserSettings.Colormode = colormode

        End SyncLock
    End Sub


    ''' <summary>
    ''' Clamps to the 0..100 trackbar range set in the constructor (150 becomes 100) and records it
    ''' as the contrast request. The settings object is not touched here, so the settings lock is
    ''' not taken.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)>
    Public Sub SetContrast(Value As Integer)
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        If Value < 0 Then
            Value = 0
        End If
        If Value > 100 Then
            Value = 100
        End If
        m_iContrastWish = Value
        CtrlContrastTrackbar1.Value = Value
    End Sub

    <System.Runtime.InteropServices.ComVisible(True)>
    Public Sub SetLensZoom(Value As Integer)
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
    End Sub

    <System.Runtime.InteropServices.ComVisible(True)>
    Public Sub SetLightProfile(iLightProfile As Integer)
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)
    End Sub


    ''' <summary>
    ''' Decodes the layout GetLastFrameExt builds. The low four bits give compression, kept only if
    ''' 10 or less, so 11..15 leave the old value. If bit 32 is set, the filter and button image
    ''' stay unchanged; otherwise bit 64 selects filter 2 and its "on" image, else filter 0.
    ''' Example: 69 gives compression 5 and filter 2. Always returns 0.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)>
    Public Function SetSaveAddParam(iSetSaveAddParam As Integer) As Integer
        WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name)

        Dim iCompression As Integer
        SyncLock m_objSyncLockCamMenuUserSettings

            iCompression = iSetSaveAddParam And 15
            If iCompression >= 0 And iCompression <= 10 Then
                m_CamMenuUserSettings.Compression = iCompression
            End If

            If (iSetSaveAddParam And 32) = 32 Then 'Line detection
            Else
                If (iSetSaveAddParam And 64) = 64 Then 'Text filter
                    m_CamMenuUserSettings.Filter = 2
                    MainMenuButton_Filter.Image = ImageList1.Images("Textfilter-on.png")
                Else
                    m_CamMenuUserSettings.Filter = 0
                    MainMenuButton_Filter.Image = ImageList1.Images("Textfilter-off.png")
                End If
            End If
        End SyncLock

        Return 0

    End Function


End Class

Imports System.Reflection

''' <summary>
''' CamControl Control
''' </summary>
Partial Public Class CamControl
    Inherits System.Windows.Forms.UserControl

    Private Sub RefreshLastConnectedInfo()

        If m_bLastConnectedInfoRefreshed = False Then

            ' The flag is set before reading, so the timer tick that also calls this method reads
            ' the details only once per connect.
            m_bLastConnectedInfoRefreshed = True

            'workaround for window 8 bug
            'the first call to dll is broken and returns wrong values
            'break with loop...

            Dim Tmp_state_connected As Integer
            Dim Tmp_firmwarerevision As Integer
            Dim Tmp_serialnumber As Integer

            Tmp_state_connected = 0
            Tmp_firmwarerevision = 0
            Tmp_serialnumber = 0
            Dim cnt As Integer = 0

            'fix for window 8
            Do While Tmp_state_connected = 0 And cnt < 10
                'workaround for window 8 bug
                'the first call to dll is broken and returns wrong values
                'break with loop...
                System.Threading.Thread.Sleep(100)
                cnt = cnt + 1
                AxSC_MVCam11.GetCameraDetails(Tmp_state_connected, Tmp_firmwarerevision, Tmp_serialnumber)
            Loop
            ' This is taken even when the loop gave up without a connected state.
            m_iSerialNumber = Tmp_serialnumber

            ' check if serialnumber kann be read. if not, state_connected will be true
            ' but error otherwise
            Dim Tmp_SerialnumberString As Object
            AxSC_MVCam11.GetSerialNumberString(Tmp_SerialnumberString)
            Tmp_SerialnumberString = UCase(Tmp_SerialnumberString)

            m_strInternalLastConnectedSerialNumberString = Tmp_SerialnumberString

            m_iInternalLastConnectedFirmware = Tmp_firmwarerevision
            m_iInternalLastConnectedSerialNumber = Tmp_serialnumber

            m_strInternalLastConnectedSerialNumberString = Tmp_SerialnumberString

        End If

    End Sub

    ''' <summary>
    ''' ' If the camera gets connected or disconnected, the event is fired. 
    ''' ' The first time 'State_Connected' is called the connection gets established. Therefore the parameter newStatus is not reliable. A delay of 3 seconds is needed here.
    ''' </summary>
    Private Sub AxSC_MVCam11_ConnectionStatusChanged(ByVal sender As Object, ByVal e As AxSC_MVCAM1Lib._DSC_MVCam1Events_ConnectionStatusChangedEvent) Handles AxSC_MVCam11.ConnectionStatusChanged
        WriteLog(MethodInfo.GetCurrentMethod.Name)
        ' Host handlers run before m_iInternalConnectionStatus holds the new status.
        RaiseEvent ConnectionStatusChanged(e.oldStatus, e.newStatus)
        m_iInternalConnectionStatus = e.newStatus

        Dim tmp_state_connected As Integer
        Dim tmp_firmwarerevision As Integer
        Dim tmp_serialnumber As Integer

        tmp_state_connected = 0
        tmp_firmwarerevision = 0
        tmp_serialnumber = 0

        ' 3 = camera connected
        If e.newStatus = 3 Then

            ' The toolbar is usable only while a camera is connected.
            If ToolStrip1.Enabled = False Then
                ToolStrip1.Enabled = True
            End If

            ' when a sceye camera was disconnected, we have to reset the flag
            m_bLastConnectedInfoRefreshed = False

            RefreshLastConnectedInfo()

            ' get internal stored brightness and restore it after connect
            m_iBrightnessWish = AxSC_MVCam11.GetBrightness()
            m_iContrastWish = AxSC_MVCam11.GetContrast()

            ' restore slider positions
            Me.CtrlBrightnessTrackbar.Value = m_iBrightnessWish
            Me.CtrlContrastTrackbar1.Value = m_iContrastWish

            ' Laser and light are read back so that both the stored settings and the button images
            ' match the camera; a host's switch given before the connection and not yet written
            ' stays and goes to the camera instead.
            SyncLock m_objSyncLockCamMenuUserSettings

                ' set laser state
                If If(m_CamMenuUserSettings.IsSettingDirty_Laser, m_CamMenuUserSettings.Laser, AxSC_MVCam11.GetLaserStatus()) = 1 Then
                    m_CamMenuUserSettings.Laser = 1
                    Me.MainMenuButton_Laser.Image = ImageList1.Images("Laser-on.png")
                Else
                    m_CamMenuUserSettings.Laser = 0
                    Me.MainMenuButton_Laser.Image = ImageList1.Images("Laser-off.png")
                End If

                ' set led state
                If If(m_CamMenuUserSettings.IsSettingDirty_Light, m_CamMenuUserSettings.Light, AxSC_MVCam11.GetLEDStatus()) = 1 Then
                    m_CamMenuUserSettings.Light = 1
                    Me.MainMenuButton_Light.Image = ImageList1.Images("Light-on.png")
                Else
                    m_CamMenuUserSettings.Light = 0
                    Me.MainMenuButton_Light.Image = ImageList1.Images("Light-off.png")
                End If

            End SyncLock

        Else
            ' stop bookmode / autocrop
            m_bWithAutoCropEvent = 0
            ' The empty string marks that no camera is connected.
            m_strInternalLastConnectedSerialNumberString = ""

            ' if camera connection is lost, disable tool control
            If ToolStrip1.Enabled = True Then
                ToolStrip1.Enabled = False
            End If

            m_iSerialNumber = 0

            SyncLock m_objSyncLockCamMenuUserSettings
                ' Bookmode is cleared while the camera is gone. The sync loop compares this value
                ' with the camera's enabled state.
                If m_CamMenuUserSettings.Bookmode = 1 Then
                    m_CamMenuUserSettings.Bookmode = 0
                End If
            End SyncLock

        End If

        ' This runs on connect and on disconnect alike.
        CheckCamLimitations()
    End Sub

    ''' <summary>
    ''' Camera Active
    ''' After startup the cam is running and the Initialized event is fired. Only then can the DLL-commands be used.
    ''' </summary>
    Private Sub AxSC_MVCam11_Initialized(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxSC_MVCam11.Initialized
        WriteLog(MethodInfo.GetCurrentMethod.Name)
        RaiseEvent Initialized()
    End Sub

    Private Sub AxSC_MVCam11_LiveStreamOff(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxSC_MVCam11.LiveStreamOff
        WriteLog(MethodInfo.GetCurrentMethod.Name)
        RaiseEvent LiveStreamOff()
    End Sub

    Private Sub AxSC_MVCam11_LiveStreamOn(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxSC_MVCam11.LiveStreamOn
        WriteLog(MethodInfo.GetCurrentMethod.Name)
        RaiseEvent LiveStreamOn()
    End Sub

    ''' <summary>
    ''' click mousedown
    ''' Fourth, try to catch the clickevents of the axSC_MVCam1. Every click on the picure window or on the little cam at a corner is registered and an event is fired.
    ''' One can use the normal MouseDown-Event, known from Windows and disable, with the property 'disableMouseDown_Event' the normal events in the demoapp and only listen for the events of the DLL.
    ''' Now the very same events with the same parameters are fired.
    ''' 0 - LeftMouseButton
    '''1 - rightMouseButton
    ''' </summary>
    Private Sub AxSC_MVCam11_MouseDownEvent(ByVal sender As Object, ByVal e As AxSC_MVCAM1Lib._DSC_MVCam1Events_MouseDownEvent) Handles AxSC_MVCam11.MouseDownEvent
        RaiseEvent CamMouseDown(e.button, e.x, e.y)
    End Sub

    ''' <summary>
    ''' MouseUp
    ''' 0 - LeftMouseButton
    '''1 - rightMouseButton
    ''' </summary>
    Private Sub AxSC_MVCam11_MouseUpEvent(ByVal sender As Object, ByVal e As AxSC_MVCAM1Lib._DSC_MVCam1Events_MouseUpEvent) Handles AxSC_MVCam11.MouseUpEvent
        RaiseEvent CamMouseUp(e.button, e.x, e.y)
    End Sub

    ''' <summary>
    ''' Search for New Object
    ''' Fifth, search for newbooks after launching bookmode, rotate the book to the rigth position and (if enabled) detect the cover or watch for people seep by (auto-crop mode).
    ''' The event is Fired, When the search is done (SearchForNewObject_Done) and the camera is locked until ReleasebuttonPressed is called or state_auto_brightness_steady_state = True from the LiveImagestream.
    ''' New in this version: numValidCorners - parameter in event and in asynchronous realtime call
    ''' </summary>
    Private Sub AxSC_MVCam11_NewObjectDetected(ByVal sender As Object, ByVal e As AxSC_MVCAM1Lib._DSC_MVCam1Events_NewObjectDetectedEvent) Handles AxSC_MVCam11.NewObjectDetected
        WriteLog(MethodInfo.GetCurrentMethod.Name)
        RaiseEvent NewObjectDetected(e.status, e.objCounter, e.autoBrightnessSteadyState, e.numValidCorners)
    End Sub

    ''' <summary>
    ''' Image Ready
    ''' ' If you right-click on the LiveImagestream, the event NotifyImageReady("FileName") is fired. 
    ''' ' The full-size-Image is stored in the path filename and can be used in your own face-detecion-algorithm or other APplications.
    ''' </summary>
    Private Sub AxSC_MVCam11_NotifyImageReady(ByVal sender As Object, ByVal e As AxSC_MVCAM1Lib._DSC_MVCam1Events_NotifyImageReadyEvent) Handles AxSC_MVCam11.NotifyImageReady
        WriteLog(MethodInfo.GetCurrentMethod.Name)
        RaiseEvent NotifyImageReady(e.fileName)
    End Sub

    ''' <summary>
    ''' Notify image Ready On Memory
    ''' </summary>
    Private Sub AxSC_MVCam11_NotifyImageReadyOnMemory(ByVal sender As Object, ByVal e As AxSC_MVCAM1Lib._DSC_MVCam1Events_NotifyImageReadyOnMemoryEvent) Handles AxSC_MVCam11.NotifyImageReadyOnMemory
        WriteLog(MethodInfo.GetCurrentMethod.Name)
        RaiseEvent NotifyImageReadyOnMemory(e.pImg, e.width, e.heigth, e.bitperpixel, e.handled)
    End Sub

    ''' <summary>
    ''' Notify image Ready On Memory2
    ''' </summary>
    Private Sub AxSC_MVCam11_NotifyImageReadyOnMemory2(ByVal sender As Object, ByVal e As AxSC_MVCAM1Lib._DSC_MVCam1Events_NotifyImageReadyOnMemory2Event) Handles AxSC_MVCam11.NotifyImageReadyOnMemory2
        WriteLog(MethodInfo.GetCurrentMethod.Name)
        RaiseEvent NotifyImageReadyOnMemory2(e.pImg, e.width, e.heigth, e.bitperpixel, e.dPI, e.handled)
    End Sub

    ''' <summary>
    ''' Reg User License
    ''' If trial period runs out, the event Re-RegisterUserLicence(state as Integer) is fired.
    ''' A new login with email and serialnumber has to be done now.
    ''' </summary>
    Private Sub AxSC_MVCam11_ReRegisterUserLicence(ByVal sender As Object, ByVal e As AxSC_MVCAM1Lib._DSC_MVCam1Events_ReRegisterUserLicenceEvent) Handles AxSC_MVCam11.ReRegisterUserLicence
        WriteLog(MethodInfo.GetCurrentMethod.Name)
        RaiseEvent ReRegisterUserLicence(e.status)
    End Sub
    Private Sub CamControl_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackColorChanged
        WriteLog(MethodInfo.GetCurrentMethod.Name)
        ' Features 4000, 4001 and 4002 take the red, green and blue bytes (0 to 255) of the back
        ' colour. Before the camera is initialized nothing is sent: SetMenuWidth sends the same
        ' three values once it is.
        If m_bCamInitialized = False Then Exit Sub
        SyncLock m_objSyncLockOCXCall
            AxSC_MVCam11.SetSpecialFeatures(4000, BackColor.R)
            AxSC_MVCam11.SetSpecialFeatures(4001, BackColor.G)
            AxSC_MVCam11.SetSpecialFeatures(4002, BackColor.B)
        End SyncLock
    End Sub

    Private Sub CamControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WriteLog(MethodInfo.GetCurrentMethod.Name)
        With Me.ImageList1
            ' ImageList key lookup ignores case, so keys such as "laser-on.png" and "Laser-on.png"
            ' resolve to the same image.
            MainMenuButton_Colormode.Image = .Images("color.png")

            FarbeToolStripMenuItem.Image = .Images("color.png")
            GraustufenToolStripMenuItem.Image = .Images("greyscale.png")
            SchwarzWeißToolStripMenuItem.Image = .Images("blackwhite.png")

            MainMenuButton_Resolution.Image = .Images("100dpi.png")
            DPI100ToolstripMenuItem.Image = .Images("100dpi.png")
            DPI200ToolstripMenuItem.Image = .Images("200dpi.png")
            DPI300ToolstripMenuItem.Image = .Images("300dpi.png")
            DPI400ToolstripMenuItem.Image = .Images("400dpi.png")

            MainMenuButton_Laser.Image = .Images("laser-on.png")

            MainMenuButton_Light.Image = .Images("light-on.png")

            MainMenuButton_Orientation.Image = .Images("landscape.png")
            NichtGedrehtToolStripMenuItem.Image = .Images("landscape.png")
            LinksToolStripMenuItem.Image = .Images("Portrait-left.png")
            RechtsToolStripMenuItem.Image = .Images("Portrait-right.png")

            MainMenuButton_Autocrop.Image = .Images("autoscan-on.png")
            AutoCrop_Off.Image = .Images("autoscan-off.png")
            AutoCrop_On.Image = .Images("autoscan-on.png")
            AutoCrop_On_Intelligent.Image = ImageList1.Images("Autoscan-on-intelligent_new.png")
            AutoCrop_On_Multi.Image = ImageList1.Images("Autoscan-on-multi_new.png")

            MainMenuButton_Options.Image = .Images("Extras.png")

            MainMenuButton_Filter.Image = .Images("Textfilter-on.png")

            BüchermodusToolStripMenuItem.Image = .Images("Bookmode.png")

            ' Kontrast  und Brightness Trackbar
            Me.CtrlContrastTrackbar1.SetImages(.Images("Kontrast-minus.png"), .Images("Kontrast-plus.png"))
            Me.CtrlBrightnessTrackbar.SetImages(.Images("Brightness-minus.png"), .Images("Brightness-plus.png"))
            Me.CtrlBrightnessTrackbar.ClearTrackbarBackgroundImage()

            AutobrightnessToolstripMenuItem.Image = .Images("Autobrightness.png")
            MusikEinausToolStripMenuItem.Image = .Images("music_48x48.png")
            AutomWeißabgleichToolStripMenuItem.Image = .Images("docs_48x48.png")
            LaserOnToolstripMenuItem.Image = .Images("laser-on.png")
            LaserOffToolstripMenuItem.Image = .Images("laser-off.png")
            FilterOnToolstripMenuItem.Image = .Images("textfilter-on.png")
            FilterOffToolstripMenuItem.Image = .Images("textfilter-off.png")

        End With

        ' color toolbar
        Dim TempBitmap As Bitmap
        ' The gradient is drawn once at the toolbar's load-time size and stretched afterwards. The
        ' bitmap is not disposed because the toolbar keeps using it.
        TempBitmap = New Bitmap(ToolStrip1.Width, ToolStrip1.Height)
        Dim g As Graphics = Graphics.FromImage(TempBitmap)

        Dim myBrush As New System.Drawing.Drawing2D.LinearGradientBrush(New Rectangle(New Point(0, 0), New Size(ToolStrip1.Width, ToolStrip1.Height)), _
                            Color.FromArgb(220, 220, 220), _
                            Color.FromArgb(180, 180, 180), _
                            Drawing2D.LinearGradientMode.Vertical)

        g.FillRectangle(myBrush, New Rectangle(0, 0, Me.ToolStrip1.Width, Me.ToolStrip1.Height))
        myBrush.Dispose()
        g.Dispose()

        ToolStrip1.BackgroundImage = TempBitmap
        ToolStrip1.BackgroundImageLayout = ImageLayout.Stretch

        CtrlBrightnessTrackbar.Minimum = 1
        ' This range also limits the brightness values restored into the trackbar on connect.
        CtrlBrightnessTrackbar.Maxmimun = 27

        SyncLock m_objSyncLockCamMenuUserSettings
            m_CamMenuUserSettings.WhiteBalance = 2
            ' The control starts in auto brightness, which is marked by 65536.
            m_CamMenuUserSettings.Brightness = 65536
            m_CamMenuUserSettings.Sound = 1
        End SyncLock

    End Sub

    Private Sub CamControl_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        WriteLog(MethodInfo.GetCurrentMethod.Name)
        ' The control stays gray until the camera is initialized.
        If (m_bCamInitialized = False) Then
            e.Graphics.FillRectangle(Brushes.Gray, e.ClipRectangle)
        End If
    End Sub

    Private Sub CamControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        WriteLog(MethodInfo.GetCurrentMethod.Name)
        ' Resize and SizeChanged both lead here. The flag lets a caller resize the control without
        ' a relayout.
        If m_bDisableSetMenuWidthOnResizeEvents = False Then
            SetMenuWidth()
        End If
    End Sub

    Private Sub CtrlContrastTrackbar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CtrlContrastTrackbar1.MouseMove
    End Sub

    Private Sub CamControl_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        WriteLog(MethodInfo.GetCurrentMethod.Name)
        If m_bDisableSetMenuWidthOnResizeEvents = False Then
            SetMenuWidth()
        End If
    End Sub

    Private Sub SetMenuWidth()
        WriteLog(MethodInfo.GetCurrentMethod.Name)
        If m_bDisableTimerOnExitControl = True Then
            Exit Sub
        End If

        ' Nothing is laid out until the camera is initialized.
        If m_bCamInitialized = True Then

            Me.TableLayoutPanel1.BackColor = Me.BackColor
            SyncLock m_objSyncLockOCXCall

                ' The exit flag is checked again before each camera call, so no call is made once
                ' it is set.
                If m_bDisableTimerOnExitControl = False Then
                    AxSC_MVCam11.SetSpecialFeatures(4000, BackColor.R)
                    AxSC_MVCam11.SetSpecialFeatures(4001, BackColor.G)
                    AxSC_MVCam11.SetSpecialFeatures(4002, BackColor.B)
                End If
            End SyncLock

            ' get some extra info needed for a perfect fit for the CamSelection window
            Dim Cam_State1 As Integer
            Dim Cam_State2 As Integer
            Dim Cam_State3 As Integer
            Dim Cam_State4 As Integer
            Dim Cam_Orientation As Integer
            Dim Cam_State6 As Integer
            Dim Cam_State7 As Integer
            Dim Cam_State8 As Integer
            Dim strSerialNumber As String
            Dim strFirmwareRevision As String
            strSerialNumber = ""
            strFirmwareRevision = ""

            Dim bInternalStateIsFilled As Boolean = False

            Dim Cam_BrightnessValue As Double
            Dim Cam_ContrastValue As Double

            If m_bDisableTimerOnExitControl = False Then
                AxSC_MVCam11.GetInternalState(1, Cam_State1, Cam_State2, Cam_State3, Cam_State4, Cam_Orientation, Cam_State6, Cam_State7, Cam_State8, strSerialNumber, strFirmwareRevision, Cam_BrightnessValue, Cam_ContrastValue)
                bInternalStateIsFilled = True
            End If

            If (bInternalStateIsFilled) Then
                ' The ratio is height over width of the camera area. An A3 camera uses 0.7489
                ' unless the orientation is 1 or 3, and every other camera always uses 1.3353.
                Dim dblAspectRatio As Double = 0.74890829694323145
                ' adjust width/height sercheen aspect ratio
                If m_iInternalA3Cam = 1 Then
                    If Cam_Orientation = 1 Or Cam_Orientation = 3 Then
                        dblAspectRatio = 1.3352769679300291
                    End If
                Else
                    dblAspectRatio = 1.3352769679300291
                End If

                ' resize *ModuleCamWorkarea with same (or a little bit smaller) proportiion of width/height like sceye cam screen
                Dim iCamWidth As Integer
                Dim iOffsetHeight As Integer
                Dim iCamHeight As Integer

                iCamWidth = Me.Width
                iOffsetHeight = 0
                ' Only visible rows add to the height: row 2 adds 20, rows 3 and 4 add 34 each,
                ' and row 0 adds nothing. Example: with all three visible the offset is 88.
                If Me.TableLayoutPanel1.RowStyles(2).Height > 0 Then iOffsetHeight += 20
                If Me.TableLayoutPanel1.RowStyles(0).Height > 0 Then iOffsetHeight += 0
                If Me.TableLayoutPanel1.RowStyles(3).Height > 0 Then iOffsetHeight += 34
                If Me.TableLayoutPanel1.RowStyles(4).Height > 0 Then iOffsetHeight += 34

                ' Assigning a Double to an Integer rounds. Example: width 600 and ratio
                ' 0.74890829694323145 give 449.3 + 88 = 537.
                iCamHeight = iCamWidth * dblAspectRatio + iOffsetHeight

                ' If the result is too tall, the height is clamped and the width recomputed.
                ' Example: height 500 gives (500 - 88) / 0.7489 = 550.1, so the width becomes 550.
                If iCamHeight > Me.Height Then
                    iCamHeight = Me.Height
                    iCamWidth = (iCamHeight - iOffsetHeight) / dblAspectRatio
                End If

                ' A docked panel has its size and position set by the parent, so docking is
                ' removed before the assignments below.
                If Me.TableLayoutPanel1.Dock <> System.Windows.Forms.DockStyle.None Then
                    Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.None
                End If

                Dim bDoRefresh As Boolean = False
                If Me.TableLayoutPanel1.Width <> iCamWidth Then
                    Me.TableLayoutPanel1.Width = iCamWidth
                    bDoRefresh = True
                End If

                If Me.TableLayoutPanel1.Height <> iCamHeight Then
                    Me.TableLayoutPanel1.Height = iCamHeight
                    bDoRefresh = True
                End If

                ' A change in the control's own size also forces re-centring, even when the panel
                ' keeps its size.
                If Me.Height <> m_iOldHeight Then
                    m_iOldHeight = Me.Height
                    bDoRefresh = True
                End If

                If Me.Width <> m_iOldWidth Then
                    m_iOldWidth = Me.Width
                    bDoRefresh = True
                End If

                If bDoRefresh Then
                    ' The panel is centred in the control. Example: control width 600 and panel
                    ' width 550 give Left = 25.
                    Dim x As Double = (Me.Width - Me.TableLayoutPanel1.Width) / 2
                    Me.TableLayoutPanel1.Left = CInt(x)
                    Dim y As Double = (Me.Height - Me.TableLayoutPanel1.Height) / 2
                    Me.TableLayoutPanel1.Top = CInt(y)
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' The timer keeps the layout, the once-per-connect details and the camera limitations current.
    ''' </summary>
    Private Sub m_tmrSetMenuWidth_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_tmrSetMenuWidth.Tick
        WriteLog(MethodInfo.GetCurrentMethod.Name)
        If m_bDisableTimerOnExitControl = True Then
            Exit Sub
        End If

        SetMenuWidth()
        RefreshLastConnectedInfo()
        CheckCamLimitations()
    End Sub

    ''' <summary>
    ''' Only the shared settings change here. The next DoSyncSettings tick writes the dirty value to
    ''' the camera.
    ''' </summary>
    Private Sub FarbeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FarbeToolStripMenuItem.Click
        WriteLog(MethodInfo.GetCurrentMethod.Name)
        SyncLock m_objSyncLockCamMenuUserSettings
            m_CamMenuUserSettings.Colormode = 1
        End SyncLock
    End Sub

    Private Sub GraustufenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GraustufenToolStripMenuItem.Click
        WriteLog(MethodInfo.GetCurrentMethod.Name)
        SyncLock m_objSyncLockCamMenuUserSettings
            m_CamMenuUserSettings.Colormode = 2
        End SyncLock
    End Sub

    Private Sub SchwarzWeißToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SchwarzWeißToolStripMenuItem.Click
        WriteLog(MethodInfo.GetCurrentMethod.Name)
        SyncLock m_objSyncLockCamMenuUserSettings
            m_CamMenuUserSettings.Colormode = 3
        End SyncLock
    End Sub

    Private Sub DoSyncSettings()
        WriteLog(MethodInfo.GetCurrentMethod.Name)

        If m_bDisableTimerOnExitControl = True Then
            Exit Sub
        End If

        ' Static locals here are kept per control instance. The Application.DoEvents calls below
        ' can dispatch another timer tick into this method, and this flag turns that nested call
        ' into a no-op.
        Static bInProgess As Boolean = False

        ' there is maybe a significant delay after the next command, so we have to process messages first
        Application.DoEvents()
        Static lngSyncCount As Long = 0
        lngSyncCount = lngSyncCount + 1
        If (bInProgess = 0) Then
            bInProgess = True
            If m_bCamInitialized Then

                ' new: implementation of pending command and ocx-call free ui
                ' only write settings if something has to be written, otherwise
                ' no call would mean, less load on cam-hardware (that we cannot write all settings every
                ' %100 cycle

                Dim LocalCamMenuSettings As New CamMenuSettings

                SyncLock m_objSyncLockCamMenuUserSettings
                    ' Auto brightness (65536) is kept as it is. Otherwise the trackbar wish
                    ' replaces the stored brightness. Contrast always takes the wish.
                    If (m_CamMenuUserSettings.Brightness <> 65536) Then
                        m_CamMenuUserSettings.Brightness = m_iBrightnessWish
                    End If
                    m_CamMenuUserSettings.Contrast = m_iContrastWish
                    ' The local copy keeps the dirty flags and is what gets written below.
                    ' Clearing the shared list straight after means a menu click made during the
                    ' write is queued for the next tick instead of being lost.
                    m_CamMenuUserSettings.CloneTo(LocalCamMenuSettings)

                    ' clear all dirty settings that have to be updated global changed setting could be retrieved
                    ' GetChangesAndClearDirtyList is called and the dirty list is cleared again
                    m_CamMenuUserSettings.ClearDirtyList()
                End SyncLock

                Application.DoEvents()

                ' Camera values are read back only when nothing is pending, so a read-back never
                ' overwrites a user change that has not been written yet.
                If Not LocalCamMenuSettings.HasPendingChanges() Then
                    Dim Tmp_bookmode_enable As Integer = -1
                    Dim Tmp_bookmode_cutoff As Integer = -1
                    Dim Tmp_bookmode_region_x1 As Integer = -1
                    Dim Tmp_bookmode_region_y1 As Integer = -1
                    Dim Tmp_bookmode_region_x2 As Integer = -1
                    Dim Tmp_bookmode_region_y2 As Integer = -1

                    Dim Tmp_Cam_laser_value As Integer = -1
                    Dim Tmp_Cam_light_value As Integer = -1

                    Dim Cam_AutoCropValue As Integer = -1

                    Dim Cam_WhiteBalance_Value As Integer = -1

                    Dim Cam_Orientation_Value As Integer = -1

                    Dim Cam_InstalledA3 As Integer = 0
                    Dim Cam_InstalledA3Backlight As Integer = 0

                    Dim strSerialNumber As String
                    Dim strFirmwareRevision As String
                    Dim Tmp_dblBrightnessValue As Double
                    Dim Tmp_dblContrastValue As Double

                    strSerialNumber = ""
                    strFirmwareRevision = ""

                    If m_bDisableTimerOnExitControl = False Then
                        SyncLock m_objSyncLockOCXCall
                            ' In mode 0 the fifth and sixth out values are used as the camera's
                            ' brightness and contrast, despite the bookmode names of the
                            ' variables.
                            AxSC_MVCam11.GetInternalState(0, Tmp_bookmode_enable, Tmp_bookmode_cutoff, Tmp_bookmode_region_x1, Tmp_bookmode_region_y1, Tmp_bookmode_region_x2, Tmp_bookmode_region_y2, Tmp_Cam_laser_value, Tmp_Cam_light_value, strSerialNumber, strFirmwareRevision, Tmp_dblBrightnessValue, Tmp_dblContrastValue)
                        End SyncLock
                    End If

                    ' set internal info first
                    m_iInternalCurrentBrightnessValue = Tmp_bookmode_region_x2

                    ' check if cam returns changed settings that have to be updated
                    If Not (LocalCamMenuSettings.Brightness = 65536) And Not (LocalCamMenuSettings.Brightness = -1) Then
                        If (LocalCamMenuSettings.Brightness <> Tmp_bookmode_region_x2) Then
                            LocalCamMenuSettings.Brightness = Tmp_bookmode_region_x2
                            ' should not be required there
                            m_CamMenuUserSettings.Brightness = Tmp_bookmode_region_x2
                        End If
                    End If

                    If (LocalCamMenuSettings.Contrast <> Tmp_bookmode_region_y2) Then
                        LocalCamMenuSettings.Contrast = Tmp_bookmode_region_y2
                    End If

                    If m_bDisableTimerOnExitControl = False Then
                        SyncLock m_objSyncLockOCXCall
                            ' Mode 2 reuses the same variables and fills the bookmode enable flag,
                            ' cutoff and region that the write branch compares against.
                            AxSC_MVCam11.GetInternalState(2, Tmp_bookmode_enable, Tmp_bookmode_cutoff, Tmp_bookmode_region_x1, Tmp_bookmode_region_y1, Tmp_bookmode_region_x2, Tmp_bookmode_region_y2, Tmp_Cam_laser_value, Tmp_Cam_light_value, strSerialNumber, strFirmwareRevision, Tmp_dblBrightnessValue, Tmp_dblContrastValue)
                        End SyncLock
                    End If
                    m_iInternalBookmodeEnabled = Tmp_bookmode_enable

                    SyncLock m_objSyncLockCamMenuUserSettings
                        m_CamMenuUserSettings.Bookmode_Cutoff = Tmp_bookmode_cutoff
                        m_CamMenuUserSettings.SetBookmodeRegion(Tmp_bookmode_region_x1, Tmp_bookmode_region_y1, Tmp_bookmode_region_x2, Tmp_bookmode_region_y2)
                    End SyncLock

                End If

                If LocalCamMenuSettings.Brightness = 65536 Then
                    Me.AutobrightnessToolstripMenuItem.Checked = True
                    Me.CtrlBrightnessTrackbar.Visible = False

                Else
                    Me.AutobrightnessToolstripMenuItem.Checked = False
                    ' The brightness trackbar stays hidden for the first ten calls, re-entrant
                    ' skipped calls included, and is shown only after that in manual mode.
                    If lngSyncCount > 10 Then
                        Me.CtrlBrightnessTrackbar.Visible = True
                    End If
                End If
                Application.DoEvents()
                If LocalCamMenuSettings.HasPendingChanges() Then
                    ' update changed settings (pending commands) from app to camera

                    Dim Tmp_Cam_colormode_value As Integer = -1
                    Dim Tmp_Cam_resolution_value As Integer = -1
                    Dim Tmp_Cam_filter_value As Integer = -1
                    Dim Tmp_Cam_brightness_value As Integer = -1

                    Dim Tmp_Cam_laser_value As Integer = -1
                    Dim Tmp_Cam_light_value As Integer = -1

                    Dim Cam_AutoCropValue As Integer = -1

                    Dim Cam_WhiteBalance_Value As Integer = -1

                    Dim Cam_Orientation_Value As Integer = -1
                    Dim Cam_Contrast_Value As Integer = -1
                    Dim Cam_Compression_Value As Integer = -1

                    Dim Tmp_RetVal1 As Integer = 0
                    Dim Tmp_RetVal2 As Integer = 0

                    ' A setting that is not dirty keeps -1 in its slot. Mode 0 carries colour mode
                    ' through white balance, mode 1 carries orientation, contrast and compression,
                    ' and mode 2 carries bookmode.
                    With LocalCamMenuSettings
                        If (.IsSettingDirty_Colormode) Then
                            Tmp_Cam_colormode_value = .Colormode
                        End If
                        If (.IsSettingDirty_Resolution) Then
                            Tmp_Cam_resolution_value = .Resolution
                        End If
                        If (.IsSettingDirty_Filter) Then
                            Tmp_Cam_filter_value = .Filter
                        End If
                        If (.IsSettingDirty_Brightness) Then
                            Tmp_Cam_brightness_value = .Brightness
                        End If
                        If (.IsSettingDirty_Laser) Then
                            Tmp_Cam_laser_value = .Laser
                        End If
                        If (.IsSettingDirty_Light) Then
                            Tmp_Cam_light_value = .Light
                        End If
                        If (.IsSettingDirty_AutoCrop) Then
                            Cam_AutoCropValue = .AutoCrop
                        End If
                        If (.IsSettingDirty_WhiteBalance) Then
                            Cam_WhiteBalance_Value = .WhiteBalance
                        End If
                        If (.IsSettingDirty_Orientation) Then
                            Cam_Orientation_Value = .Orientation
                        End If
                        If (.IsSettingDirty_Contrast) Then
                            Cam_Contrast_Value = .Contrast
                        End If
                        If (.IsSettingDirty_Compression) Then
                            Cam_Compression_Value = .Compression
                        End If
                    End With

                    If m_bDisableTimerOnExitControl = False Then

                        If (Tmp_Cam_colormode_value <> -1) Or (Tmp_Cam_resolution_value <> -1) Or (Tmp_Cam_filter_value <> -1) Or (Tmp_Cam_brightness_value <> -1) Or (Tmp_Cam_laser_value <> -1) Or (Tmp_Cam_light_value <> -1) Or (Cam_AutoCropValue <> -1) Or (Cam_WhiteBalance_Value <> -1) Then
                            SyncLock m_objSyncLockOCXCall
                                AxSC_MVCam11.SetInternalState(0, (Tmp_Cam_colormode_value), (Tmp_Cam_resolution_value), (Tmp_Cam_filter_value), (Tmp_Cam_brightness_value), (Tmp_Cam_laser_value), (Tmp_Cam_light_value), (Cam_AutoCropValue), (Cam_WhiteBalance_Value), Tmp_RetVal1, Tmp_RetVal2)
                            End SyncLock
                        End If

                        If (Cam_Orientation_Value <> -1) Or (Cam_Contrast_Value <> -1) Or (Cam_Compression_Value <> -1) Then
                            SyncLock m_objSyncLockOCXCall
                                AxSC_MVCam11.SetInternalState(1, (Cam_Orientation_Value), (Cam_Contrast_Value), (Cam_Compression_Value), -1, -1, -1, -1, -1, Tmp_RetVal1, Tmp_RetVal2)
                            End SyncLock
                        End If

                        ' The bookmode command is sent only when the requested state differs from
                        ' the enabled state read on the last idle tick. A Bookmode value other
                        ' than 0 or 1 sends nothing.
                        If (m_iInternalBookmodeEnabled) <> LocalCamMenuSettings.Bookmode Then
                            ' bookmode has changed
                            If LocalCamMenuSettings.Bookmode = 1 Then
                                Dim r As Rectangle
                                ' bookmode has to be turned on with on or more possible corners
                                LocalCamMenuSettings.GetBookmodeRegion(r)

                                SyncLock m_objSyncLockOCXCall
                                    ' Bookmode is switched on with the stored region as Left, Top,
                                    ' Right, Bottom and the stored cutoff.
                                    AxSC_MVCam11.SetInternalState(2, 1, (r.Left), (r.Top), r.Right, r.Bottom, (LocalCamMenuSettings.Bookmode_Cutoff), 0, 0, Tmp_RetVal1, Tmp_RetVal2)
                                End SyncLock

                            ElseIf LocalCamMenuSettings.Bookmode = 0 Then
                                ' bookmode has to be turned off
                                SyncLock m_objSyncLockOCXCall
                                    ' Switching bookmode off passes -1 in every slot except the
                                    ' enable flag.
                                    AxSC_MVCam11.SetInternalState(2, 0, -1, -1, -1, -1, -1, -1, -1, Tmp_RetVal1, Tmp_RetVal2)
                                End SyncLock
                            End If

                        End If

                    End If

                    ' menu sync after successfull write
                    Application.DoEvents()
                    SyncSettingsToMenu(LocalCamMenuSettings)
                    Application.DoEvents()
                    ' everytime settings has changed let save it in registry
                    LocalCamMenuSettings.SaveToReg()
                    Application.DoEvents()

                    ' after first startup init, we propagate the settings changed to app
                    PropagateSelectedSettingsToApp(LocalCamMenuSettings)
                    Application.DoEvents()
                End If
            End If
            ' The guard is released only on this path, after the whole sync has run.
            bInProgess = False
        End If
    End Sub

    Private Sub m_tmrCamMenuSettings_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_tmrCamMenuSettings.Tick
        Call DoSyncSettings()
    End Sub


    ''' <summary>
    ''' propagates setting changes to app. use it after camera init or cam setting change caused by user
    ''' </summary>
    Private Sub PropagateSelectedSettingsToApp(ByRef aSettingsObject As CamMenuSettings)
        ' Every value starts at -1. The event takes filter and brightness, and laser and light, in
        ' a different order from the getter's parameters, so the positions must stay matched.
        Dim Tmp_Cam_colormode_value As Integer = -1
        Dim Tmp_Cam_resolution_value As Integer = -1
        Dim Tmp_Cam_filter_Value As Integer = -1
        Dim Tmp_Cam_brightness_value As Integer = -1
        Dim Tmp_Cam_laser_value As Integer = -1
        Dim Tmp_Cam_light_value As Integer = -1
        Dim Cam_Bookmode_Cutoff As Integer = -1
        Dim Cam_AutoCropValue As Integer = -1
        Dim Cam_WhiteBalance_Value As Integer = -1
        Dim Cam_Orientation_Value As Integer = -1
        Dim Cam_Contrast_Value As Integer = -1
        Dim Cam_Compression_Value As Integer = -1

        WriteLog(MethodInfo.GetCurrentMethod.Name)
        aSettingsObject.GetChangesAndClearDirtyList(Tmp_Cam_colormode_value, Tmp_Cam_resolution_value, Tmp_Cam_brightness_value, Tmp_Cam_filter_Value, Tmp_Cam_laser_value, Tmp_Cam_light_value, Cam_AutoCropValue, Cam_WhiteBalance_Value, Cam_Bookmode_Cutoff, Cam_Orientation_Value, Cam_Contrast_Value, Cam_Compression_Value)

        RaiseEvent SettingsSelected2(Tmp_Cam_colormode_value, Tmp_Cam_resolution_value, Tmp_Cam_laser_value, Tmp_Cam_filter_Value, Tmp_Cam_brightness_value, Cam_AutoCropValue, Cam_Bookmode_Cutoff, Cam_WhiteBalance_Value, Cam_Orientation_Value, Tmp_Cam_light_value, Cam_Compression_Value, Cam_Contrast_Value)

    End Sub


End Class

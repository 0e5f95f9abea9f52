' Handles the camera control's toolbar buttons and drop-down menu items by writing chosen codes
' into the shared m_CamMenuUserSettings object. Every write to that object in this file happens
' while holding m_objSyncLockCamMenuUserSettings. A split button reacts only to a press on the
' left part of its width, checked by IsMouseInButtonArea, and cycles its setting; its drop-down
' items set fixed values. Trackbar changes go to m_iBrightnessWish and m_iContrastWish instead of
' the settings object. COM-visible methods let a host reload registry captions, show an info line,
' block menu items and query the embedded AxSC_MVCam11 control, with calls into that control made
' under m_objSyncLockOCXCall.
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Partial Public Class CamControl
    Inherits System.Windows.Forms.UserControl

#Region "Menu events"
    ''' <summary>
    ''' Resolution codes 1 to 4 belong to the 100, 200, 300 and 400 dpi items, and the resolution
    ''' split button cycles through the same codes, so the two must stay in step.
    ''' </summary>
    Private Sub DpiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DPI100ToolstripMenuItem.Click
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        SyncLock (m_objSyncLockCamMenuUserSettings)
            m_CamMenuUserSettings.Resolution = 1
        End SyncLock
    End Sub

    Private Sub DpiToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DPI200ToolstripMenuItem.Click
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        SyncLock (m_objSyncLockCamMenuUserSettings)
            m_CamMenuUserSettings.Resolution = 2
        End SyncLock
    End Sub

    Private Sub DpiToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DPI300ToolstripMenuItem.Click
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        SyncLock (m_objSyncLockCamMenuUserSettings)
            m_CamMenuUserSettings.Resolution = 3
        End SyncLock
    End Sub

    Private Sub DpiToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DPI400ToolstripMenuItem.Click
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        SyncLock (m_objSyncLockCamMenuUserSettings)
            m_CamMenuUserSettings.Resolution = 4
        End SyncLock
    End Sub

    ''' <summary>
    ''' Toggles the light between 0 and 1 and swaps the button image to match. A stored value other
    ''' than 0 or 1 matches neither branch, so both the setting and the image stay unchanged.
    ''' </summary>
    Private Sub MainMenuButton_Light_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenuButton_Light.Click
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        SyncLock (m_objSyncLockCamMenuUserSettings)
            If (m_CamMenuUserSettings.Light = 1) Then
                m_CamMenuUserSettings.Light = 0
                ' The image is looked up by its key, which must match an entry name in ImageList1.
                MainMenuButton_Light.Image = ImageList1.Images("Light-off.png")
            ElseIf (m_CamMenuUserSettings.Light = 0) Then
                m_CamMenuUserSettings.Light = 1
                MainMenuButton_Light.Image = ImageList1.Images("Light-on.png")
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Reads each caption from the current user's key named by m_strRegistryKey_Language, opened
    ''' read-only. Each GetValue returns the English default when its named value is missing. If the
    ''' key itself is absent, nothing is assigned and every caption keeps its previous text.
    ''' </summary>
    <ComVisibleAttribute(True)> _
    Public Sub ReloadLanguage()
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim objRegKey As RegistryKey = Registry.CurrentUser.OpenSubKey(m_strRegistryKey_Language, False)
        If (objRegKey IsNot Nothing) Then
            ' Top-level split buttons get ToolTipText, while drop-down items get Text.
            MainMenuButton_Colormode.ToolTipText = objRegKey.GetValue("SCMenu2OCX1", "Color mode")
            MainMenuButton_Resolution.ToolTipText = objRegKey.GetValue("SCMenu2OCX2", "Resolution")
            MainMenuButton_Filter.ToolTipText = objRegKey.GetValue("SCMenu2OCX3", "Textfilter")
            MainMenuButton_Laser.ToolTipText = objRegKey.GetValue("SCMenu2OCX4", "Laser")
            MainMenuButton_Light.ToolTipText = objRegKey.GetValue("SCMenu2OCX5", "Light")
            MainMenuButton_Autocrop.ToolTipText = objRegKey.GetValue("SCMenu2OCX6", "Auto crop on/off")
            ' These four captions belong to the items whose click handlers set AutoCrop to 0, 1, 3
            ' and 4.
            AutoCrop_Off.Text = objRegKey.GetValue("SCMenu2OCX61", "Auto crop off")
            AutoCrop_On.Text = objRegKey.GetValue("SCMenu2OCX62", "Auto crop on")
            AutoCrop_On_Intelligent.Text = objRegKey.GetValue("SCMenu2OCX63", "Auto crop on with intelligent border removal")
            AutoCrop_On_Multi.Text = objRegKey.GetValue("SCMenu2OCX64", "Multi-Detection")
            MainMenuButton_Orientation.ToolTipText = objRegKey.GetValue("SCMenu2OCX7", "orientation and book mode")
            MainMenuButton_Options.ToolTipText = objRegKey.GetValue("SCMenu2OCX8", "Options")
            FarbeToolStripMenuItem.Text = objRegKey.GetValue("SCMenu2OCX11", "Color")
            GraustufenToolStripMenuItem.Text = objRegKey.GetValue("SCMenu2OCX12", "Grayscale")
            SchwarzWeißToolStripMenuItem.Text = objRegKey.GetValue("SCMenu2OCX13", "Black and White")
            DPI100ToolstripMenuItem.Text = objRegKey.GetValue("SCMenu2OCX21", "100 dpi")
            DPI200ToolstripMenuItem.Text = objRegKey.GetValue("SCMenu2OCX22", "200 dpi")
            DPI300ToolstripMenuItem.Text = objRegKey.GetValue("SCMenu2OCX23", "300 dpi")
            DPI400ToolstripMenuItem.Text = objRegKey.GetValue("SCMenu2OCX24", "400 dpi")
            FilterOnToolstripMenuItem.Text = objRegKey.GetValue("SCMenu2OCX31", "Textfilter on")
            FilterOffToolstripMenuItem.Text = objRegKey.GetValue("SCMenu2OCX32", "Textfilter off")
            LaserOnToolstripMenuItem.Text = objRegKey.GetValue("SCMenu2OCX41", "Laser on")
            LaserOffToolstripMenuItem.Text = objRegKey.GetValue("SCMenu2OCX42", "Laser off")
            NichtGedrehtToolStripMenuItem.Text = objRegKey.GetValue("SCMenu2OCX71", "not rotated")
            LinksToolStripMenuItem.Text = objRegKey.GetValue("SCMenu2OCX72", "90° left")
            RechtsToolStripMenuItem.Text = objRegKey.GetValue("SCMenu2OCX73", "90° right")
            BüchermodusToolStripMenuItem.Text = objRegKey.GetValue("SCMenu2OCX74", "Bookmode")
            AutobrightnessToolstripMenuItem.Text = objRegKey.GetValue("SCMenu2OCX81", "Autobrightness on/off")
            MusikEinausToolStripMenuItem.Text = objRegKey.GetValue("SCMenu2OCX82", "Music on/off")
            AutomWeißabgleichToolStripMenuItem.Text = objRegKey.GetValue("SCMenu2OCX83", "autom. white balance")
        End If
    End Sub

    ''' <summary>
    ''' Each orientation item also clears Bookmode, and the book mode item resets Orientation to 0.
    ''' As a result, these four items never leave a rotation and book mode set together.
    ''' </summary>
    Private Sub NichtGedrehtToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NichtGedrehtToolStripMenuItem.Click
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        SyncLock (m_objSyncLockCamMenuUserSettings)
            m_CamMenuUserSettings.Orientation = 0
            m_CamMenuUserSettings.Bookmode = 0
        End SyncLock
    End Sub

    Private Sub LinksToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinksToolStripMenuItem.Click
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        SyncLock (m_objSyncLockCamMenuUserSettings)
            ' Left rotation is code 3 and right rotation is code 1, and no item in this file sets
            ' code 2.
            m_CamMenuUserSettings.Orientation = 3
            m_CamMenuUserSettings.Bookmode = 0
        End SyncLock
    End Sub

    Private Sub RechtsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RechtsToolStripMenuItem.Click
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        SyncLock (m_objSyncLockCamMenuUserSettings)
            m_CamMenuUserSettings.Orientation = 1
            m_CamMenuUserSettings.Bookmode = 0
        End SyncLock
    End Sub

    Private Sub BüchermodusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BüchermodusToolStripMenuItem.Click
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        SyncLock (m_objSyncLockCamMenuUserSettings)
            m_CamMenuUserSettings.Orientation = 0
            m_CamMenuUserSettings.Bookmode = 1
        End SyncLock
    End Sub

    ''' <summary>
    ''' Any positive white balance value turns it off to 0. Zero or a negative value switches it on
    ''' as 2, not as 1.
    ''' </summary>
    Private Sub AutomWeißabgleichToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutomWeißabgleichToolStripMenuItem.Click
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        SyncLock (m_objSyncLockCamMenuUserSettings)
            If (m_CamMenuUserSettings.WhiteBalance > 0) Then
                m_CamMenuUserSettings.WhiteBalance = 0
            Else
                m_CamMenuUserSettings.WhiteBalance = 2
            End If
        End SyncLock

    End Sub

    ''' <summary>
    ''' Only an exact 1 turns the sound off. Any other value, including an unexpected one, becomes
    ''' 1.
    ''' </summary>
    Private Sub MusikEinausToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MusikEinausToolStripMenuItem.Click
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        SyncLock (m_objSyncLockCamMenuUserSettings)
            If (m_CamMenuUserSettings.Sound = 1) Then
                m_CamMenuUserSettings.Sound = 0
            Else
                m_CamMenuUserSettings.Sound = 1
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Answers the settings object's GetCurrentBrightness event by filling the ByRef argument from
    ''' the camera control. The value reaches the raiser once its RaiseEvent returns.
    ''' </summary>
    Private Sub m_CamMenuSettings_GetCurrentBrightness(ByRef iBrightness As Integer) Handles m_CamMenuUserSettings.GetCurrentBrightness
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        iBrightness = AxSC_MVCam11.GetBrightness()
    End Sub

    ''' <summary>
    ''' Display info text and add additional info
    ''' </summary>
    <ComVisibleAttribute(True)> _
    Public Sub SetInfoText(ByVal strInfoMessage As String)
        ' The argument must not be Nothing, because its Length is read directly. An empty string
        ' collapses row 2 of TableLayoutPanel1 to height 0, hiding the label, and any other text
        ' shows it in a row of height 20.
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        If (strInfoMessage.Length = 0) Then
            TableLayoutPanel1.RowStyles(2).Height = 0
            Me.Label1.Text = ""
        Else
            TableLayoutPanel1.RowStyles(2).Height = 20
            Me.Label1.Text = strInfoMessage
        End If
    End Sub

    ''' <summary>
    ''' The name is stored upper-cased as both item and key, so later lookups ignore case. Checking
    ''' first keeps the same key from being added twice.
    ''' </summary>
    <ComVisibleAttribute(True)> _
    Public Sub AddToDisabledMenuItemList(ByVal strItemName As String)
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        If (IsItemInDisabledMenuItemList(strItemName) = False) Then
            Me.m_colDisabledMenuItemList.Add(strItemName.ToUpper(), strItemName.ToUpper())
        End If
    End Sub

    Private Function IsItemInDisabledMenuItemList(ByVal strItemName As String) As Boolean
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        IsItemInDisabledMenuItemList = False
        ' The first assignment is overwritten at once, so only the Contains result is returned.
        ' Because it compares against the upper-cased name, "MultiDetection" and "MULTIDETECTION"
        ' both match the same entry.
        IsItemInDisabledMenuItemList = Me.m_colDisabledMenuItemList.Contains(strItemName.ToUpper())
    End Function

    ''' <summary>
    ''' A press on the left part of the filter button toggles Filter between 2 (on) and 0 (off). Any
    ''' value other than 2 turns it on. HideDropDown then closes the button's drop-down.
    ''' </summary>
    Private Sub MainMenuButton_Filter_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MainMenuButton_Filter.MouseDown
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        If (IsMouseInButtonArea(MainMenuButton_Filter, e)) Then
            SyncLock (m_objSyncLockCamMenuUserSettings)
                If (m_CamMenuUserSettings.Filter = 2) Then
                    m_CamMenuUserSettings.Filter = 0
                Else
                    m_CamMenuUserSettings.Filter = 2
                End If
            End SyncLock
            MainMenuButton_Filter.HideDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only for a left-button press whose X lies below 70% of the button width. For
    ''' example, on a 50-pixel button, X from 0 to 34 counts, but 35 does not, since 35 &lt; 35 is
    ''' false. A right-button press, or a press further right, returns False, and the handler leaves
    ''' the setting alone.
    ''' </summary>
    Private Function IsMouseInButtonArea(ByRef aButton As ToolStripSplitButton, ByVal e As System.Windows.Forms.MouseEventArgs)
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        IsMouseInButtonArea = False
        If ((e.Button = Windows.Forms.MouseButtons.Left) AndAlso (e.X < (aButton.Width * 0.7))) Then
            IsMouseInButtonArea = True
        End If
    End Function

    ''' <summary>
    ''' Laser 0 becomes 1, and any nonzero value is treated as on and becomes 0. The drop-down is
    ''' hidden while the settings lock is still held.
    ''' </summary>
    Private Sub MainMenuButton_Laser_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MainMenuButton_Laser.MouseDown
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        If (IsMouseInButtonArea(MainMenuButton_Laser, e)) Then
            SyncLock (m_objSyncLockCamMenuUserSettings)
                If (m_CamMenuUserSettings.Laser = 0) Then
                    m_CamMenuUserSettings.Laser = 1
                Else
                    m_CamMenuUserSettings.Laser = 0
                End If
                MainMenuButton_Laser.HideDropDown()
            End SyncLock
        End If
    End Sub

    Private Sub LaserOnToolstripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LaserOnToolstripMenuItem.Click
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        SyncLock (m_objSyncLockCamMenuUserSettings)
            m_CamMenuUserSettings.Laser = 1
        End SyncLock
    End Sub

    Private Sub LaserOffToolstripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LaserOffToolstripMenuItem.Click
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        SyncLock (m_objSyncLockCamMenuUserSettings)
            m_CamMenuUserSettings.Laser = 0
        End SyncLock
    End Sub

    Private Sub FilterOnToolstripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilterOnToolstripMenuItem.Click
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        SyncLock (m_objSyncLockCamMenuUserSettings)
            m_CamMenuUserSettings.Filter = 2
        End SyncLock
    End Sub

    Private Sub FilterOffToolstripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilterOffToolstripMenuItem.Click
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        SyncLock (m_objSyncLockCamMenuUserSettings)
            m_CamMenuUserSettings.Filter = 0
        End SyncLock
    End Sub

    ''' <summary>
    ''' Brightness 65536 marks auto-brightness. Turning it off moves the trackbar back to
    ''' m_iInternalCurrentBrightnessValue and stores the Value read back from the trackbar, so the
    ''' setting equals what the trackbar actually holds. Turning it on stores 65536 and checks the
    ''' menu item.
    ''' </summary>
    Private Sub AutobrightnessToolstripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutobrightnessToolstripMenuItem.Click
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        SyncLock (m_objSyncLockCamMenuUserSettings)
            If (m_CamMenuUserSettings.Brightness = 65536) Then
                CtrlBrightnessTrackbar.Value = m_iInternalCurrentBrightnessValue
                m_CamMenuUserSettings.Brightness = CtrlBrightnessTrackbar.Value
                AutobrightnessToolstripMenuItem.Checked = False
            Else
                m_CamMenuUserSettings.Brightness = 65536
                AutobrightnessToolstripMenuItem.Checked = True
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Changes are ignored while the trackbar is disabled. Otherwise each change starts its own
    ''' one-shot 100 ms Forms timer. BrightnessChanged then reads the trackbar when the timer fires,
    ''' not iNewValue. Several quick changes start several timers, and each one writes the value
    ''' current at its own tick, so the last tick leaves the final position.
    ''' </summary>
    Private Sub CtrlBrightnessTrackbar_ValueChanged(ByVal iNewValue As Integer) Handles CtrlBrightnessTrackbar.ValueChanged
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        If (CtrlBrightnessTrackbar.Enabled = True) Then
            Dim myTimer As New System.Windows.Forms.Timer
            myTimer.Interval = 100
            myTimer.Enabled = True
            AddHandler myTimer.Tick, AddressOf BrightnessChanged
        End If
    End Sub

    ''' <summary>
    ''' The sender is the timer that ticked, and it is stopped and disposed so each timer fires only
    ''' once. It runs on the UI thread, so reading the trackbar here is a plain control access.
    ''' </summary>
    Private Sub BrightnessChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim myTimer As System.Windows.Forms.Timer = sender
        myTimer.Enabled = False
        myTimer.Dispose()
        m_iBrightnessWish = CtrlBrightnessTrackbar.Value
    End Sub

    ''' <summary>
    ''' Contrast is copied at once without the timer delay used for brightness, and it is also read
    ''' from the control's Value rather than from iNewValue.
    ''' </summary>
    Private Sub CtrlContrastTrackbar1_ValueChanged(ByVal iNewValue As Integer) Handles CtrlContrastTrackbar1.ValueChanged
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        m_iContrastWish = CtrlContrastTrackbar1.Value
    End Sub

    ''' <summary>
    ''' Colormode cycles 1 to 2 to 3. From 3 it goes back to 1 when m_iInternalMonoPro is 0, or to 2
    ''' when it is 1. Any other m_iInternalMonoPro value keeps 3, and a Colormode outside 1 to 3 is
    ''' left unchanged.
    ''' </summary>
    Private Sub MainMenuButton_Colormode_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MainMenuButton_Colormode.MouseDown
        If (IsMouseInButtonArea(MainMenuButton_Colormode, e)) Then
            SyncLock (m_objSyncLockCamMenuUserSettings)
                If (m_CamMenuUserSettings.Colormode = 1) Then
                    m_CamMenuUserSettings.Colormode = 2 'Graustufen
                ElseIf (m_CamMenuUserSettings.Colormode = 2) Then
                    m_CamMenuUserSettings.Colormode = 3 'Einfarbig
                ElseIf (m_CamMenuUserSettings.Colormode = 3) Then
                    If (m_iInternalMonoPro = 1) Then
                        m_CamMenuUserSettings.Colormode = 2 ' cycle esb-mono: 3 > 2 > 3
                    ElseIf (m_iInternalMonoPro = 0) Then
                        m_CamMenuUserSettings.Colormode = 1 ' cycle color cam: 1 > 2 > 3 > 1
                    End If
                End If
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Resolution cycles 1, 2, 3, 4, then back to 1. When m_iInternal5MP or m_iInternalA3Cam is 1,
    ''' it goes from 3 straight back to 1, so 400 dpi is skipped. A value outside 1 to 4 is left
    ''' unchanged.
    ''' </summary>
    Private Sub MainMenuButton_Resolution_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MainMenuButton_Resolution.MouseDown
        If (IsMouseInButtonArea(MainMenuButton_Resolution, e)) Then
            SyncLock (m_objSyncLockCamMenuUserSettings)
                If (m_CamMenuUserSettings.Resolution = 1) Then              ' 100 dpi
                    m_CamMenuUserSettings.Resolution = 2            ' 200 dpi
                ElseIf (m_CamMenuUserSettings.Resolution = 2) Then
                    m_CamMenuUserSettings.Resolution = 3            ' 300 dpi
                ElseIf (m_CamMenuUserSettings.Resolution = 3) Then
                    If ((m_iInternal5MP = 1) Or (m_iInternalA3Cam = 1)) Then
                        m_CamMenuUserSettings.Resolution = 1    ' 5 Mio. Sensor: mögliche reale dpi-Werte sind 100 - 200 - 300, cycle: 1 > 2 > 3 > 1
                    Else
                        m_CamMenuUserSettings.Resolution = 4    '400 dpi
                    End If
                ElseIf (m_CamMenuUserSettings.Resolution = 4) Then
                    m_CamMenuUserSettings.Resolution = 1
                End If
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Sends query type 0 to the camera control's GetServiceStatus under the OCX lock and returns
    ''' only the second output. That output is 0 if the control does not write it.
    ''' </summary>
    <ComVisibleAttribute(True)> _
    Public Function GetArmStatus() As Integer
        Dim iQueryType As Integer = 0
        Dim iRetVal1 As Integer = 0
        Dim iRetVal2 As Integer = 0
        Dim iRetVal3 As Integer = 0
        Dim iRetVal4 As Integer = 0
        Dim dRetVal1 As Integer = 0

        SyncLock (m_objSyncLockOCXCall)
            Me.AxSC_MVCam11.GetServiceStatus(iQueryType, iRetVal1, iRetVal2, iRetVal3, iRetVal4, dRetVal1)
        End SyncLock
        Return iRetVal2
    End Function

    ''' <summary>
    ''' Query types below 1000 go to the camera control, and 1000 is answered from this control's
    ''' layout. Larger types leave every output argument untouched. The control writes into locals
    ''' that start at -1, empty strings or 0. Those locals are then copied to the caller, so any
    ''' output the control skips arrives as that initial value.
    ''' </summary>
    <ComVisibleAttribute(True)> _
    Public Sub GetInternalState(ByVal iQueryType As Integer, ByRef iRetVal1 As Integer, ByRef iRetVal2 As Integer, ByRef iRetVal3 As Integer, ByRef iRetVal4 As Integer, ByRef iRetVal5 As Integer, ByRef iRetVal6 As Integer, ByRef iRetVal7 As Integer, ByRef iRetVal8 As Integer, ByRef strRetVal1 As String, ByRef strRetval2 As String, ByRef dRetVal1 As Double, ByRef dRetVal2 As Double)
        Dim iHelpRetVal1 As Integer = -1
        Dim iHelpRetVal2 As Integer = -1
        Dim iHelpRetVal3 As Integer = -1
        Dim iHelpRetVal4 As Integer = -1
        Dim iHelpRetVal5 As Integer = -1
        Dim iHelpRetVal6 As Integer = -1
        Dim iHelpRetVal7 As Integer = -1
        Dim iHelpRetVal8 As Integer = -1
        Dim strHelpRetVal1 As String = ""
        Dim strHelpRetVal2 As String = ""
        Dim dHelpRetVal1 As Double = 0
        Dim dHelpRetVal2 As Double = 0

        If (iQueryType < 1000) Then
            SyncLock (m_objSyncLockOCXCall)
                Me.AxSC_MVCam11.GetInternalState(iQueryType, iHelpRetVal1, iHelpRetVal2, iHelpRetVal3, iHelpRetVal4, iHelpRetVal5, iHelpRetVal6, iHelpRetVal7, iHelpRetVal8, strHelpRetVal1, strHelpRetVal2, dHelpRetVal1, dHelpRetVal2)
            End SyncLock
            ' Query 4 replaces two camera outputs with menu settings. The third output becomes
            ' Resolution times 100, for example code 3 gives 300. The seventh maps AutoCrop values
            ' 1 or 2 to 1, 3 to 3, anything above 3 to 4, and anything else to 0. These settings
            ' are read without the settings lock.
            If (iQueryType = 4) Then
                iHelpRetVal3 = m_CamMenuUserSettings.Resolution * 100
                If ((m_CamMenuUserSettings.AutoCrop > 0) And (m_CamMenuUserSettings.AutoCrop < 3)) Then ' This results in a cropped image size even if iRetVal7 = 1
                    iHelpRetVal7 = 1 ' Set Autocrop to normal
                ElseIf (m_CamMenuUserSettings.AutoCrop = 3) Then
                    iHelpRetVal7 = 3 ' Set Autocrop to intelligent
                ElseIf (m_CamMenuUserSettings.AutoCrop > 3) Then
                    iHelpRetVal7 = 4 ' Set Autocrop to multi
                Else
                    iHelpRetVal7 = 0 ' Autocrop to off
                End If
            End If
            iRetVal1 = iHelpRetVal1
            iRetVal2 = iHelpRetVal2
            iRetVal3 = iHelpRetVal3
            iRetVal4 = iHelpRetVal4
            iRetVal5 = iHelpRetVal5
            iRetVal6 = iHelpRetVal6
            iRetVal7 = iHelpRetVal7
            iRetVal8 = iHelpRetVal8
            strRetVal1 = strHelpRetVal1
            strRetval2 = strHelpRetVal2
            dRetVal1 = dHelpRetVal1
            dRetVal2 = dHelpRetVal2
        ElseIf (iQueryType = 1000) Then
            ' handle all query types not handled in the OCX but stored in .Net
            iRetVal1 = Me.TableLayoutPanel1.Left
            ' Row 0's Height is a Single added to Top and converted to Integer on assignment. For
            ' example, Top 10 plus a height of 30.4 gives 40.
            iRetVal2 = Me.TableLayoutPanel1.Top + Me.TableLayoutPanel1.RowStyles(0).Height
            iRetVal3 = Me.TableLayoutPanel1.Width
            iRetVal4 = Me.AxSC_MVCam11.Height
        End If
    End Sub

    ''' <summary>
    ''' AutoCrop codes set by these items are 0 (off), 1 (normal), 3 (intelligent) and 4 (multi).
    ''' Code 2 is never set here, but GetInternalState and the split-button cycle both treat it like
    ''' 1.
    ''' </summary>
    Private Sub AutoCrop_Off_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutoCrop_Off.Click
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        SyncLock (m_objSyncLockCamMenuUserSettings)
            m_CamMenuUserSettings.AutoCrop = 0
        End SyncLock
    End Sub

    Private Sub AutoCrop_On_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutoCrop_On.Click
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        SyncLock (m_objSyncLockCamMenuUserSettings)
            m_CamMenuUserSettings.AutoCrop = 1
        End SyncLock
    End Sub

    Private Sub AutoCrop_On_Intelligent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutoCrop_On_Intelligent.Click
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        SyncLock (m_objSyncLockCamMenuUserSettings)
            m_CamMenuUserSettings.AutoCrop = 3
        End SyncLock
    End Sub

    Private Sub AutoCrop_On_Multi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutoCrop_On_Multi.Click
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        SyncLock (m_objSyncLockCamMenuUserSettings)
            m_CamMenuUserSettings.AutoCrop = 4
        End SyncLock
    End Sub

    ''' <summary>
    ''' The cycle goes 0 to 1, then 1 or 2 to 3, then 3 to 4. If "MULTIDETECTION" is in the disabled
    ''' list, 3 goes to 0 instead of 4. A value of 4 or higher returns to 0, and negative values are
    ''' left unchanged. The literal upper-case name matches how AddToDisabledMenuItemList stores
    ''' entries.
    ''' </summary>
    Private Sub MainMenuButton_Autocrop_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MainMenuButton_Autocrop.MouseDown
        WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name)
        If (IsMouseInButtonArea(MainMenuButton_Autocrop, e)) Then
            SyncLock (m_objSyncLockCamMenuUserSettings)
                If (m_CamMenuUserSettings.AutoCrop >= 0) Then
                    If (m_CamMenuUserSettings.AutoCrop = 0) Then
                        m_CamMenuUserSettings.AutoCrop = 1
                    ElseIf ((m_CamMenuUserSettings.AutoCrop = 1) Or (m_CamMenuUserSettings.AutoCrop = 2)) Then
                        m_CamMenuUserSettings.AutoCrop = 3
                    ElseIf ((m_CamMenuUserSettings.AutoCrop = 3) And (m_colDisabledMenuItemList.Contains("MULTIDETECTION") = False)) Then
                        m_CamMenuUserSettings.AutoCrop = 4
                    Else
                        m_CamMenuUserSettings.AutoCrop = 0
                    End If
                End If
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Passes the page index from the camera control's SinglePageReady straight on as this
    ''' control's own SinglePageReady event.
    ''' </summary>
    Private Sub AxSC_MVCam11_SinglePageReady(ByVal sender As Object, ByVal e As AxSC_MVCAM1Lib._DSC_MVCam1Events_SinglePageReadyEvent) Handles AxSC_MVCam11.SinglePageReady
        RaiseEvent SinglePageReady(e.iPageIndex)
    End Sub

    ''' <summary>
    ''' Reads CaptureProgress as text from a fixed current-user key opened read-only, and closes the
    ''' key afterwards. A missing key, a missing value or text that is not an integer all yield 0.
    ''' For example, "42" gives 42, while "4.2" gives 0.
    ''' </summary>
    Private Function GetCaptureProgressValue() As Integer
        Dim iRetVal As Integer = 0
        Dim regKey As RegistryKey
        regKey = Registry.CurrentUser.OpenSubKey("Software\Telratro\sceye5\sceye_ocx", False)
        If Not (regKey Is Nothing) Then
            Dim strProgress As String
            Dim iProgress As Integer
            strProgress = regKey.GetValue("CaptureProgress", "0")
            iProgress = 0
            If (Integer.TryParse(strProgress, iProgress)) Then
                iRetVal = iProgress
            End If
            regKey.Close()
        End If
        Return iRetVal
    End Function

    ''' <summary>
    ''' Stores the value as a string so GetCaptureProgressValue can parse it back. The key is opened
    ''' for writing but not created, so if it does not exist nothing is written.
    ''' </summary>
    Private Sub SetCaptureProgressValue(ByVal iValue As Integer)
        Dim regKey As RegistryKey
        regKey = Registry.CurrentUser.OpenSubKey("Software\Telratro\sceye5\sceye_ocx", True)
        If Not (regKey Is Nothing) Then
            regKey.SetValue("CaptureProgress", iValue.ToString)
            regKey.Close()
        End If
    End Sub
#End Region
End Class

Imports System.IO

''' <summary>
''' The program around Form1: its start with the tray icon, showing and hiding the window, the
''' hotkeys of the two profile groups (group 0 snaps with profile 0 at once, group 1 brings the list
''' up and the next digit picks the profile), setting the camera to a profile, taking the snapshot,
''' and handing its result on (clipboard, external program). Form1 delivers the picture itself when
''' the camera reports it (NotifyImageReady). Settings live in HKCU\Software\Telratro\sceye5\sceye-RACE.
''' </summary>
Public Module Module1

    Private Const REGPATH As String = "Software\Telratro\sceye5\sceye-RACE"
    Private Const APPNAME As String = "sceye-RACE"
    Private ReadOnly m_Registry As New ClsRegistry(REGPATH)

    Public g_Language As Telratro.ClsLanguage
    ''' <summary>Only when set does closing Form1 end the program; otherwise it hides the window.</summary>
    Public g_ForceClose As Boolean
    ''' <summary>The window that was active before this program came up: the result is pasted there.</summary>
    Public m_ActiveWindow As IntPtr
    ''' <summary>The picture on the clipboard (it must live as long as the clipboard offers it).</summary>
    Public m_BitmapBuffer As Bitmap
    ''' <summary>The hotkey of group 0 and of group 1 as text, e.g. "&lt;SHIFT+ CTRL&gt; + F7".</summary>
    Public m_HotkeyDescription(1) As String
    ''' <summary>Set by the group-1 hotkey: the next key pressed on Form1 picks the profile.</summary>
    Public m_bGroup1Active As Boolean
    Public WithEvents HotKey As clsHotKey

    Public Declare Function SetForegroundWindow Lib "user32" (ByVal hWnd As IntPtr) As Boolean
    Private Declare Function GetForegroundWindow Lib "user32" () As IntPtr

    Private m_Form1 As Form1
    Private WithEvents m_TrayIcon As NotifyIcon
    Private m_frmTransfer As frmTransfer
    Private WithEvents m_tmrTransfer As Timer
    Private m_iTransferStep As Integer

    Public Sub Main()
        Application.EnableVisualStyles()
        Application.Run(StartApp())
    End Sub

    ''' <summary>
    ''' Reads the language, puts up the tray icon, registers the hotkeys, starts the camera and shows
    ''' Form1 where it was last (its Load starts the live picture).
    ''' </summary>
    Public Function StartApp() As Form1
        g_ForceClose = False
        g_Language = New Telratro.ClsLanguage(Path.GetDirectoryName(GetType(Module1).Assembly.Location))
        g_Language.LoadLanguage(m_Registry.GetStrValue("Software\Telratro\sceye5\alririo\Language", "Value", "German", True))

        HotKey = New clsHotKey
        LoadFromReg_Hotkeys()

        m_Form1 = New Form1
        m_Form1.Location = New Point(CInt(m_Registry.GetStrValue("", "WindowLeft", CStr(My.Settings.WindowLocation.X))), CInt(m_Registry.GetStrValue("", "WindowTop", CStr(My.Settings.WindowLocation.Y))))

        m_TrayIcon = New NotifyIcon With {.Icon = m_Form1.Icon, .ContextMenuStrip = New ContextMenuStrip}
        m_TrayIcon.ContextMenuStrip.Items.Add(g_Language.GetText("SR_Show_Text", "Show"), Nothing, Sub() ShowApp(True, False, True, False))
        m_TrayIcon.ContextMenuStrip.Items.Add(g_Language.GetText("SR_Exit_Text", "Exit"), Nothing, Sub()
                                                                                                   g_ForceClose = True
                                                                                                   m_Form1.Close()
                                                                                               End Sub)
        m_TrayIcon.Visible = True
        SetSysTrayText(g_Language.GetText("SR_SceyeSnapshot_Text", "Sceye snapshot"), g_Language.GetText("SR_Ready_Text", "ready."))

        m_Form1.CamControl1.InitCameraExt(APPNAME, "YOUR_LICENCE_KEY")
        m_Form1.Show()
        Return m_Form1
    End Function

    ''' <summary>
    ''' Called when Form1 has closed for good: the hotkeys, the tray icon, the transfer window and the
    ''' camera are given up.
    ''' </summary>
    Public Sub EndApp()
        HideTransfer()
        HotKey.RemoveHotKey("Group0")
        HotKey.RemoveHotKey("Group1")
        m_TrayIcon.Visible = False
        m_TrayIcon.Dispose()
        m_Form1.CamControl1.ExitControl()
    End Sub

    ''' <summary>
    ''' Brings Form1 up: bShowMenu shows the camera menu (editing a profile), bStartLive starts the live
    ''' picture, bGroup1Active makes the next key pressed pick a profile of group 1.
    ''' </summary>
    Public Sub ShowApp(ByVal bShow As Boolean, ByVal bShowMenu As Boolean, ByVal bStartLive As Boolean, ByVal bGroup1Active As Boolean)
        If bShow And Not m_Form1.Visible Then RememberActiveWindow()
        m_Form1.CamControl1.ShowMenu(bShowMenu, APPNAME)
        If bStartLive Then m_Form1.CamControl1.StartLive()
        m_bGroup1Active = bGroup1Active
        If bShow Then
            m_Form1.Show()
            m_Form1.Activate()
        End If
    End Sub

    ''' <summary>Takes Form1 away (bHide) and stops the live picture (bStopLive).</summary>
    Public Sub HideApp(ByVal bHide As Boolean, ByVal bStopLive As Boolean)
        m_bGroup1Active = False
        If bStopLive Then m_Form1.CamControl1.StopLive()
        If bHide Then m_Form1.Hide()
    End Sub

    Public Sub ConsoleWrite(ByVal strText As String)
        Console.WriteLine(DateTime.Now.ToString("HH:mm:ss.fff") & " " & strText)
    End Sub

    Public Sub SetSysTrayText(ByVal strTitle As String, ByVal strText As String)
        ' The tray allows 63 characters.
        Dim str As String = strTitle & ": " & strText
        m_TrayIcon.Text = str.Substring(0, Math.Min(63, str.Length))
    End Sub

    Private Sub m_TrayIcon_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles m_TrayIcon.MouseDoubleClick
        ShowApp(True, False, True, False)
    End Sub

    Private Sub RememberActiveWindow()
        Try
            Dim hWnd As IntPtr = GetForegroundWindow()
            If hWnd <> m_Form1.Handle Then m_ActiveWindow = hWnd
        Catch ex As Exception
            ' No user32 (Mono): there is no other window to paste into.
            m_ActiveWindow = IntPtr.Zero
        End Try
    End Sub

#Region "hotkeys"
    ''' <summary>
    ''' Registers the hotkey of a group (key as Keys value, modifiers ALT = 1, CTRL = 2, SHIFT = 4),
    ''' keeps it in the registry and describes it for the list's header row.
    ''' </summary>
    Public Sub SetHotKey(ByVal iGroup As Integer, ByVal iKey As Integer, ByVal iModifier As Integer)
        m_Registry.WriteStrValue("", "Hotkey" & iGroup & "_Key", CStr(iKey))
        m_Registry.WriteStrValue("", "Hotkey" & iGroup & "_Modifier", CStr(iModifier))
        RegisterGroupHotKey(iGroup, iKey, iModifier)
    End Sub

    ''' <summary>Registers both groups' hotkeys as the registry keeps them (CTRL+F7 and CTRL+F8 at first).</summary>
    Public Sub LoadFromReg_Hotkeys()
        For iGroup As Integer = 0 To 1
            RegisterGroupHotKey(iGroup, CInt(m_Registry.GetStrValue("", "Hotkey" & iGroup & "_Key", CStr(Keys.F7 + iGroup))), CInt(m_Registry.GetStrValue("", "Hotkey" & iGroup & "_Modifier", "2")))
        Next
    End Sub

    Private Sub RegisterGroupHotKey(ByVal iGroup As Integer, ByVal iKey As Integer, ByVal iModifier As Integer)
        HotKey.AddHotKey("Group" & iGroup, iKey, iModifier)

        ' Written as Form1 shows a key pressed in its hotkey boxes.
        Dim modifiers As Keys = Keys.None
        If (iModifier And 1) = 1 Then modifiers = modifiers Or Keys.Alt
        If (iModifier And 2) = 2 Then modifiers = modifiers Or Keys.Control
        If (iModifier And 4) = 4 Then modifiers = modifiers Or Keys.Shift
        m_HotkeyDescription(iGroup) = "<" & modifiers.ToString.ToUpper.Replace("CONTROL", g_Language.GetText("SR_ControlKey_Text", "CTRL")).Replace(",", "+") & "> + " & CType(iKey, Keys).ToString.ToUpper
    End Sub

    Private Sub HotKey_HotKeyPressed(ByVal strName As String) Handles HotKey.HotKeyPressed
        If m_Form1.m_bEditMode Or m_Form1.m_bHotkeyConfiguration Then Exit Sub
        RememberActiveWindow()
        If strName = "Group0" Then
            ' Direct copy & paste: a snapshot with the profile of group 0 (row 1 of the list).
            For Each item As ListViewItem In m_Form1.ListView1.Items
                item.Selected = (item.Index = 1)
            Next
            m_Form1.m_iSelectedProfile = 0
            Dim aProfile As clsProfileSettings = m_Form1.m_storage.GetItem(0)
            SetCamToProfileSettings(aProfile)
            MakeSnapshot(aProfile.TransferMode, aProfile)
        Else
            ShowApp(True, False, True, True)
        End If
    End Sub
#End Region

#Region "snapshot"
    ''' <summary>
    ''' Sets the camera to the profile's values. A value of -1 (not set) leaves the camera's own; the
    ''' light stays as the user switched it by hand (Ctrl+L).
    ''' </summary>
    Public Sub SetCamToProfileSettings(ByVal aProfile As clsProfileSettings)
        With m_Form1.CamControl1
            If aProfile.Colormode > 0 Then .SetColorMode(aProfile.Colormode)
            If aProfile.DPI > 0 Then .SetSaveDPI(aProfile.DPI)
            ' The save parameter holds the compression plus 32 times the filter.
            If aProfile.Filter >= 0 Then .SetSaveAddParam(m_Form1.iSnapshotCompression + 32 * aProfile.Filter)
            If aProfile.AutoBrightness = 1 Then
                .SetBrightness(65536)
            ElseIf aProfile.Brightness > 0 Then
                .SetBrightness(aProfile.Brightness)
            End If
            If aProfile.Laser >= 0 Then .LaserSwitch(aProfile.Laser)
            If aProfile.Light >= 0 And Not m_Form1.m_bOverwriteLightSwitch Then .LightSwitch(aProfile.Light)
            If aProfile.AutoCrop >= 0 Then .SetAutoDetection(aProfile.AutoCrop)
        End With
    End Sub

    ''' <summary>
    ''' Takes the picture for a profile (Nothing: the selected one) into the temporary folder: a TIFF
    ''' in black and white, else a JPEG. The transfer window shows where it goes until Form1 has
    ''' delivered it (CamControl1.NotifyImageReady).
    ''' </summary>
    Public Sub MakeSnapshot(ByVal iTransferMode As Integer, ByVal aProfile As clsProfileSettings)
        If aProfile Is Nothing Then aProfile = m_Form1.m_storage.GetItem(m_Form1.m_iSelectedProfile)
        Dim iColormode As Integer = aProfile.Colormode
        If iColormode < 1 Then iColormode = m_Form1.iColormode

        Dim strFolder As String = Path.Combine(Path.GetTempPath(), APPNAME)
        Directory.CreateDirectory(strFolder)
        Dim strFilename As String = Path.Combine(strFolder, "Snapshot_" & DateTime.Now.ToString("yyyyMMdd_HHmmss_fff") & If(iColormode = 3, ".tif", ".jpg"))

        ShowTransfer(iTransferMode)
        SetSysTrayText(g_Language.GetText("SR_SceyeSnapshot_Text", "Sceye snapshot"), g_Language.GetText("SR_TakingSnapshot_Text", "taking snapshot ..."))
        If iColormode > 0 Then m_Form1.CamControl1.SetSaveColorMode(iColormode)
        If m_Form1.CamControl1.GetFrameAsync(strFilename) <> 0 Then
            HideTransfer()
            SetSysTrayText(g_Language.GetText("SR_SceyeSnapshot_Text", "Sceye snapshot"), g_Language.GetText("SR_SnapshotFailed_Text", "no snapshot (camera not ready)."))
        End If
    End Sub

    ''' <summary>The transfer window: the program, the target of the transfer mode, and a moving mark between.</summary>
    Private Sub ShowTransfer(ByVal iTransferMode As Integer)
        If m_frmTransfer Is Nothing Then
            m_frmTransfer = New frmTransfer
            With m_frmTransfer
                .SetImageList(.PBox_Transfer1.Image, .PBox_Transfer3.Image, .PBox_Transfer3.Image)
                .PBox_Source.Image = m_Form1.Icon.ToBitmap
                .Label1.Text = g_Language.GetText("SR_Transfer_Text", "transferring snapshot ...")
            End With
            m_tmrTransfer = New Timer With {.Interval = 250}
        End If
        ' Form1's list shows the same pictures for the transfer modes.
        m_frmTransfer.PBox_Target.Image = m_Form1.ImageList1.Images(New Integer() {0, 3, 4, 2, 5}(Math.Max(0, Math.Min(4, iTransferMode))))
        m_iTransferStep = 0
        m_frmTransfer.SetTransfer(0)
        m_frmTransfer.Show()
        m_tmrTransfer.Start()
    End Sub

    Private Sub m_tmrTransfer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_tmrTransfer.Tick
        m_iTransferStep += 1
        m_frmTransfer.SetTransfer(m_iTransferStep)
    End Sub

    Public Sub HideTransfer()
        If m_frmTransfer Is Nothing Then Exit Sub
        m_tmrTransfer.Stop()
        m_frmTransfer.Hide()
    End Sub
#End Region

#Region "hand-over"
    ''' <summary>Puts the picture of an image file on the clipboard.</summary>
    Public Sub CopyToClipboard(ByVal strFilename As String)
        If Not m_BitmapBuffer Is Nothing Then m_BitmapBuffer.Dispose()
        ' Read through memory, so the file is not held open (it may be renamed or deleted).
        Using img As Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(strFilename)))
            m_BitmapBuffer = New Bitmap(img)
        End Using
        CopyToClipboard(m_BitmapBuffer)
    End Sub

    Public Sub CopyToClipboard(ByVal aBitmap As Bitmap)
        Clipboard.Clear()
        Clipboard.SetImage(aBitmap)
    End Sub

    ''' <summary>
    ''' Runs the profile's external program (without one: external.vbs beside the program) with the
    ''' file as its argument.
    ''' </summary>
    Public Sub ExecExternalApp(ByVal strFilename As String, ByVal aProfile As clsProfileSettings)
        Dim strApp As String = aProfile.PathExternalApp
        If strApp = "-1" Then strApp = Path.Combine(Application.StartupPath, "external.vbs")
        Try
            Process.Start(strApp, """" & strFilename & """")
        Catch ex As Exception
            ConsoleWrite("external program " & strApp & " not started: " & ex.Message)
        End Try
    End Sub
#End Region

#Region "registry"
    Public Function LoadFromReg_PasteShortcut() As String
        Return m_Registry.GetStrValue("", "PasteShortcut", "^v")
    End Function

    Public Sub SaveToReg_WindowLocation()
        If m_Form1 Is Nothing Then Exit Sub
        m_Registry.WriteStrValue("", "WindowLeft", CStr(m_Form1.Left))
        m_Registry.WriteStrValue("", "WindowTop", CStr(m_Form1.Top))
    End Sub
#End Region
End Module

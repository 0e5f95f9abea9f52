' Handles the main form's start-up, closing and window geometry. Loading applies ribbon themes,
' creates the temp folder, writes log headers, reads registry settings and starts timers, then
' restores splitter positions and window bounds once the form is marked initialized. Window bounds
' and splitter positions persist under one current-user registry key, with splitters stored as
' percentages of their container so they scale with the window. Every save and load routine for
' these values returns early until m_bFormInitialized is set at the end of Form2_Load, so resize
' events raised during load do not overwrite stored values. On closing, the form may ask to save a
' dirty document, then stores the camera selection and settings and shuts the camera controls
' down.
#Region "Imports"

Imports System.IO
Imports Microsoft.Win32
Imports VelmeVia
Imports Telerik.WinControls
Imports Telerik.WinControls.Enumerations

#End Region

Imports Telerik.WinControls.UI

Partial Public Class Form2
    Inherits System.Windows.Forms.Form

#Region "Controls"

#End Region

#Region "Private Variables"

#End Region

#Region "Window Events"

    'The OnResize event is also used in reaction to a state change
    Private Sub Form2_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ClientSizeChanged
        '//initialize the maximum size   
        SetFormMaxSize()
        ' Writes the new bounds after every client-size change once loading has finished; before
        ' that, the call returns without writing.
        SaveFormPosition()
    End Sub

    ''' <summary>
    ''' The timers are stopped first so they are not running while a save dialog may be shown or
    ''' while the camera is being shut down.
    ''' </summary>
    Private Sub Form2_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not Timer_SetFormMaxSize Is Nothing Then Timer_SetFormMaxSize.Enabled = False
        If Not Timer_EnableScanButton Is Nothing Then Timer_EnableScanButton.Enabled = False

        m_tmrSnapshotTasks.Enabled = False
        Threading.Thread.Sleep(100)

        'Se contains saving dialog
        Dim result As DialogResult


        Dim x1 As Integer
        Dim x2 As Integer
        Dim y1 As Integer
        Dim y2 As Integer

        ' Cancel or Abort on the save dialog stops the close and returns early, so the settings
        ' are not saved and the camera and the timers stopped above keep running. No closes
        ' without saving.
        If VelmeVia1.IsDocumentDirty Then
            ' The dialog's answer decides the path below, and the form is shown again once the
            ' dialog has returned.
            result = NewFileSecurityDialog()
            Me.Show()
            If result = DialogResult.OK OrElse result = DialogResult.Yes Then
                SaveFile(g_strFilename)
                ' If the document is still dirty after saving, the save did not take effect, so
                ' the result is turned into Cancel and the close is stopped rather than losing the
                ' changes.
                If VelmeVia1.IsDocumentDirty Then result = DialogResult.Cancel
            End If

            ' OK, Yes and No all fall through to the rest of the close; with No, the unsaved
            ' changes are discarded.
            Select Case result
                Case DialogResult.OK, DialogResult.Yes
                Case DialogResult.No
                Case DialogResult.Cancel, DialogResult.Abort
                    e.Cancel = True
                    m_tmrSnapshotTasks.Enabled = True
                    If Not Timer_SetFormMaxSize Is Nothing Then Timer_SetFormMaxSize.Enabled = True
                    If Not Timer_EnableScanButton Is Nothing Then Timer_EnableScanButton.Enabled = True
                    Exit Sub
            End Select
        End If

        ' The timer was already disabled above; from here on, the Nothing checks on this field
        ' skip it.
        Timer_SetFormMaxSize = Nothing

        Dim bResult As Boolean = False
        Try
            ' Reads selection 0 as corner coordinates. Any exception leaves bResult False, so the
            ' stored selection stays as it was.
            CamControl1.GetSelection(0, x1, x2, y1, y2)
            bResult = True
        Catch ex As Exception

        End Try

        If bResult Then
            ' An all-zero selection means no rectangle is set, so a selection type of 2 is reset
            ' to 0.
            If x1 = 0 And x2 = 0 And y1 = 0 And y2 = 0 Then
                If gSettings.SelectionType = 2 Then
                    gSettings.SelectionType = 0
                End If
            End If

            ' Converts corners to position and size: for example, x1=10, x2=110, y1=20, y2=70
            ' gives Rectangle(10, 20, 100, 50).
            gSettings.Selection = New Rectangle(x1, y1, x2 - x1, y2 - y1)
        End If

        Try

        Catch exce As Exception

        End Try


        ' Settings, including the selection just stored, are written before the camera is shut
        ' down.
        gSettings.SaveSettingToReg()

        Try
            ' Each shutdown step swallows its own exception, so a failing device cannot block the
            ' close. Live view is stopped before ExitControl.
            CamControl1.StopLive()
        Catch ex As Exception

        End Try

        If Not Timer_EnableScanButton Is Nothing Then Timer_EnableScanButton.Enabled = False
        Threading.Thread.Sleep(100)
        Try
            CamControl1.ExitControl()
        Catch ex As Exception

        End Try

        If Not Timer_EnableScanButton Is Nothing Then Timer_EnableScanButton.Enabled = False
        Threading.Thread.Sleep(100)
        ' The help control is detached from its parent before it is exited. The field is cleared
        ' whether or not it existed.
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
    ''' Serves keys from both the form and the camera control. HandleKeyEvent returns True when it
    ''' used the key, which marks the key as handled.
    ''' </summary>
    Private Sub Form2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, CamControl1.KeyDown
        If HandleKeyEvent(e, False, e.KeyCode, e.Shift, e.Alt, e.Control) Then
            e.Handled = True
        End If
    End Sub

#End Region

#Region "Standard size Settings (960*720-Resolution)"

    ''' <summary>
    ''' Sets the minimum height from a base of 720 or 620, plus ribbon offsets that total -130 when
    ''' the ribbon is collapsed. Example: collapsed, not rescaled, and the form at its minimum size
    ''' gives a minimum and size of 900×590. When the form is larger than its minimum, only the
    ''' minimum changes (620-based) and the current size is kept. Calls with bFormResize True change
    ''' nothing.
    ''' </summary>
    Private Sub SetPanel5Layout(Optional ByVal bFormResize As Boolean = False)
        Dim lRibbon_Height As Long = 0
        Dim lImageText_Height As Long = 0

        'normal toolbar
        If RibbonBar.Expanded = False Then
            lRibbon_Height = -20 'toolbar only
            lImageText_Height = -110
        End If

        If bFormResize = False Then
            If gbRescale = False Then
                If Me.MinimumSize = Me.Size Then
                    Me.MinimumSize = New Size(900, 720 + lRibbon_Height + lImageText_Height)
                    Me.Size = New Size(900, 720 + lRibbon_Height + lImageText_Height)
                Else
                    Me.MinimumSize = New Size(900, 620 + lRibbon_Height + lImageText_Height)
                End If
            Else
                If Me.MinimumSize = Me.Size Then
                    Me.MinimumSize = New Size(900, 620 + lRibbon_Height + lImageText_Height)
                    Me.Size = New Size(900, 620 + lRibbon_Height + lImageText_Height)
                Else
                    Me.MinimumSize = New Size(900, 620 + lRibbon_Height + lImageText_Height)
                End If
            End If
        End If
    End Sub

    Private Sub PositionElements(ByVal bFormResize As Boolean)
    End Sub

    Private Sub Panel5DrawBackground()
    End Sub

#End Region

#Region "Form_Resize-Eventhandler"

    ''' <summary>
    ''' Before the check, the current bounds are saved. On a single-screen system, MaximizedBounds
    ''' is set to the working area of the screen at the form's location, so maximizing stays within
    ''' that area. It is reassigned only when width or height differ. With more than one screen, the
    ''' bounds are left unchanged.
    ''' </summary>
    Private Sub SetFormMaxSize()
        Dim myWatch As Diagnostics.Stopwatch = New Diagnostics.Stopwatch
        myWatch.Start()
        SaveFormPosition()
        If Screen.AllScreens.Length <= 1 Then
            Dim scrn As Screen = Screen.FromPoint(Me.Location)
            Dim rectWorkArea As Rectangle = Screen.GetWorkingArea(Me.Location)
            If Me.MaximizedBounds.Width <> rectWorkArea.Width Or Me.MaximizedBounds.Height <> rectWorkArea.Height Then
                Me.MaximizedBounds = New Rectangle(rectWorkArea.Left, rectWorkArea.Top, rectWorkArea.Width, rectWorkArea.Height)
            End If
        End If
        myWatch.Stop()
        myWatch = Nothing
    End Sub

    Private Sub Form2_Layout(sender As Object, e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
    End Sub

#End Region

#Region "Form_Load-Eventhandler"

    ''' <summary>
    ''' Order matters here. The themes are loaded before the ribbon is given its theme name, and
    ''' m_bFormInitialized is set only at the very end, so the geometry restore runs after all other
    ''' start-up work.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RadThemeManager1.LoadedThemes.Clear()
        Dim thS As New ThemeSource
        thS.StorageType = ThemeStorageType.File
        thS.ThemeLocation = My.Application.Info.DirectoryPath & "\sceye4th_theme_Telerik_WinControls_UI_RadRibbonBar.xml"

        RadThemeManager1.LoadedThemes.Add(thS)
        thS = Nothing

        thS = New ThemeSource
        thS.StorageType = ThemeStorageType.File
        thS.ThemeLocation = My.Application.Info.DirectoryPath & "\sceye4th_theme_Repository.xml"

        RadThemeManager1.LoadedThemes.Add(thS)
        thS = Nothing

        RibbonBar.ThemeClassName = "Telerik.WinControls.UI.RadRibbonBar"
        RibbonBar.ThemeName = "sceye4th_theme"

        ' Stays False for the whole load and is set True once the start-up work below has
        ' finished.
        g_bFormLoaded = False

        SetFormMaxSize()
        RadRibbonBarCommandTab1.IsSelected = True

        strTempPath = gPaths.ProgramTempPath

        '//create Tempath if not existing
        If Directory.Exists(strTempPath) = False Then
            Try
                Directory.CreateDirectory(strTempPath)
            Catch ex As Exception
                ' A failed create is only logged, and loading continues without the folder.
                WriteLogFile("Error in Form2_load. Could not create temp path: " & strTempPath)
            End Try
        End If

        WriteLogFile("MainForm load")
        WriteLogFile("#####################################################")
        WriteLogFile("### Logfile sceye 2.0 ###############################")
        WriteLogFile("#####################################################")
        WriteLogFile("ExecutablePath : " & Application.ExecutablePath)
        WriteLogFile("Product Version: " & Application.ProductVersion)

        'setting standard archive folder
        SetArchiveFolder(gSettings.ArchiveFolder, False)
        WriteLogFile("Archive Folder : " & gSettings.ArchiveFolder)
        WriteLogFile("Temp Folder    : " & strTempPath)

        SetLanguage()

        gbRescale = False
        PositionElements(False)

        Dim reg As New ClsRegistry
        Dim strValueHintsAtStartup As String = reg.GetStrValue("AddDialogs", "StartupHwAssistant", "1", False)

        If strValueHintsAtStartup = "0" Then
        End If

        ' Reads the scan interval from the registry as a string, with 10 as the default.
        m_iTimeScanInterval = reg.GetStrValue("", "TimeScanInterval", "10", False)
        gStartupDialog = New Timer
        gStartupDialog.Interval = 500
        gStartupDialog.Enabled = True

        g_strFilename = ""

        RibbonAction(19, Nothing)

        ' Replaces any earlier camera-init timer with a fresh 300 ms one.
        InitTimer_InitCamera()

        WriteLogFile("Form2_Load finished.")
        g_bLockRibbonBarEvents = False
        g_bFormLoaded = True

        Timer_SetFormMaxSize = New Timer
        Timer_SetFormMaxSize.Interval = 1000
        Timer_SetFormMaxSize.Enabled = True

        RadRibbonBarCommandTab1.IsSelected = True

        RibbonBar.CollapseRibbonOnTabDoubleClick = False
        ' Shrinks the minimum height by 45 pixels and sizes the form to it. LoadFormPosition later
        ' replaces this size with the stored bounds.
        Me.MinimumSize = New Size(Me.MinimumSize.Width, Me.MinimumSize.Height - 45)
        Me.Size = Me.MinimumSize

        RibbonBar.EnableKeyMap = False

        VelmeVia1.ShowScanButton = True
        VelmeVia1.ScanButtonPosition = New Point(10, 15)
        VelmeVia1.SetDefaultExtension(AlternativeFileExtension(".tiff"))

        SetProgData_DBService()

        Dim strSensibility As String = reg.GetStrValue("AutoDetect", "Sensibility", "8", False)
        Dim iSensibility As Integer
        ' A non-numeric value leaves the control's sensitivity untouched. Numeric values are
        ' clamped to 3..20, so 25 becomes 20 and 1 becomes 3.
        If Int32.TryParse(strSensibility, iSensibility) Then
            If iSensibility < 3 Then iSensibility = 3
            If iSensibility > 20 Then iSensibility = 20
            CamControl1.SetAutoDetectionSensibility(iSensibility)
        End If

        ' Must be set before the two restores, because they and the save routines they call exit
        ' early while it is False.
        m_bFormInitialized = True
        LoadSplitterDistances()
        LoadFormPosition()
    End Sub


    ''' <summary>
    ''' Reads three stored percentages, where SplitterDistance3 belongs to SplitContainer4. A
    ''' missing key leaves 0, and a value that cannot be read becomes -1. Anything below 5 then
    ''' falls back to 10, 50 or 30. SplitContainer2 uses its height, the others their width: a
    ''' stored 25 on an 800-pixel-wide SplitContainer1 gives a distance of 200. The final save
    ''' writes back any defaults that were used.
    ''' </summary>
    Private Sub LoadSplitterDistances()
        If Not m_bFormInitialized Then Exit Sub
        Dim RegKey As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Telratro\Sceye5\AlriRio", False)
        Dim iSplitter1Percent As Integer = 0
        Dim iSplitter2Percent As Integer = 0
        Dim iSplitter4Percent As Integer = 0
        If Not RegKey Is Nothing Then
            Try
                iSplitter1Percent = RegKey.GetValue("SplitterDistance1", -1)
            Catch ex As Exception
                iSplitter1Percent = -1
            End Try
            Try
                iSplitter2Percent = RegKey.GetValue("SplitterDistance2", -1)
            Catch ex As Exception
                iSplitter2Percent = -1
            End Try
            Try
                iSplitter4Percent = RegKey.GetValue("SplitterDistance3", -1)
            Catch ex As Exception
                iSplitter4Percent = -1
            End Try
            RegKey.Close()
        End If
        If iSplitter1Percent < 5 Then iSplitter1Percent = 10
        If iSplitter2Percent < 5 Then iSplitter2Percent = 50
        If iSplitter4Percent < 5 Then iSplitter4Percent = 30
        ' The division yields a fractional number, which is converted back to an integer when
        ' assigned to SplitterDistance.
        SplitContainer1.SplitterDistance = SplitContainer1.Width * iSplitter1Percent / 100
        SplitContainer2.SplitterDistance = SplitContainer2.Height * iSplitter2Percent / 100
        SplitContainer4.SplitterDistance = SplitContainer4.Width * iSplitter4Percent / 100
        SaveSplitterDistance()
    End Sub

    ''' <summary>
    ''' Clamps the stored bounds before applying them. Negative positions become 0, and sizes under
    ''' 100 fall back to 1024×700. A window reaching past the working area is moved back, and if it
    ''' still does not fit it goes to 0 and shrinks to the area. Example with working width 1280:
    ''' left 500 and width 1000 become left 280, while width 1500 becomes left 0 and width 1280.
    ''' </summary>
    Private Sub LoadFormPosition()
        If Not m_bFormInitialized Then Exit Sub
        Dim RegKey As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Telratro\Sceye5\AlriRio", True)
        Dim iWidth As Integer = 0
        Dim iHeight As Integer = 0
        Dim iLeft As Integer = 0
        Dim iTop As Integer = 0

        If Not RegKey Is Nothing Then
            Try
                iLeft = RegKey.GetValue("FormLeft", 0)
            Catch ex As Exception
            End Try


            Try
                iTop = RegKey.GetValue("FormTop", 0)
            Catch ex As Exception
            End Try

            Try
                iWidth = RegKey.GetValue("FormWidth", 0)
            Catch ex As Exception
            End Try

            Try
                iHeight = RegKey.GetValue("FormHeight", 0)
            Catch ex As Exception
            End Try

            RegKey.Close()
        End If

        If iLeft < 0 Then iLeft = 0
        If iTop < 0 Then iTop = 0
        If iWidth < 100 Then iWidth = 1024
        If iHeight < 100 Then iHeight = 700

        Dim ScreenWidth% = Screen.GetWorkingArea(Me.Location).Width
        Dim ScreenHeight% = Screen.GetWorkingArea(Me.Location).Height

        If iLeft + iWidth > ScreenWidth% Then
            iLeft = ScreenWidth% - iWidth
            If iLeft < 0 Then
                iLeft = 0
                iWidth = ScreenWidth%
            End If
        End If

        If iTop + iHeight > ScreenHeight% Then
            iTop = ScreenHeight% - iHeight
            If iTop < 0 Then
                iTop = 0
                iHeight = ScreenHeight%
            End If
        End If

        ' Manual start position keeps the location assigned here instead of letting the system
        ' place the form.
        Me.StartPosition = FormStartPosition.Manual
        Me.Location = New Point(iLeft, iTop)
        Me.Size = New Size(iWidth, iHeight)
        SaveFormPosition()
    End Sub

    ''' <summary>
    ''' Writes the bounds as string values, which LoadFormPosition converts back to integers. The
    ''' key is opened, not created, so nothing is stored if it does not exist yet.
    ''' </summary>
    Private Sub SaveFormPosition()
        If Not m_bFormInitialized Then Exit Sub
        Dim RegKey As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Telratro\Sceye5\AlriRio", True)
        If Not RegKey Is Nothing Then
            Try
                RegKey.SetValue("FormLeft", Me.Left, Microsoft.Win32.RegistryValueKind.String)
                RegKey.SetValue("FormTop", Me.Top, Microsoft.Win32.RegistryValueKind.String)
                RegKey.SetValue("FormWidth", Me.Width, Microsoft.Win32.RegistryValueKind.String)
                RegKey.SetValue("FormHeight", Me.Height, Microsoft.Win32.RegistryValueKind.String)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Stores each splitter as a rounded percentage of its container, the inverse of
    ''' LoadSplitterDistances: a distance of 200 on a width of 800 stores 25. Each write has its own
    ''' Try, so one failure does not skip the others.
    ''' </summary>
    Private Sub SaveSplitterDistance()
        If Not m_bFormInitialized Then Exit Sub
        Dim RegKey As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Telratro\Sceye5\AlriRio", True)
        If Not RegKey Is Nothing Then
            Try
                RegKey.SetValue("SplitterDistance1", CInt(SplitContainer1.SplitterDistance / SplitContainer1.Width * 100), Microsoft.Win32.RegistryValueKind.String)
            Catch ex As Exception
            End Try
            Try
                RegKey.SetValue("SplitterDistance2", CInt(SplitContainer2.SplitterDistance / SplitContainer2.Height * 100), Microsoft.Win32.RegistryValueKind.String)
            Catch ex As Exception
            End Try
            Try
                RegKey.SetValue("SplitterDistance3", CInt(SplitContainer4.SplitterDistance / SplitContainer4.Width * 100), Microsoft.Win32.RegistryValueKind.String)
            Catch ex As Exception
            End Try
            RegKey.Close()
        End If
    End Sub

#End Region

#Region "User Functions"

    ''' <summary>
    ''' Disables and drops any earlier init timer before creating a new one, so repeated calls leave
    ''' a single enabled 300 ms timer referenced by the field.
    ''' </summary>
    Private Sub InitTimer_InitCamera()
        If Not Timer_InitCamera Is Nothing Then
            Timer_InitCamera.Enabled = False
            Timer_InitCamera = Nothing
        End If

        Timer_InitCamera = New Timer
        Timer_InitCamera.Interval = 300
        Timer_InitCamera.Enabled = True
    End Sub

    Private Sub SwitchLaser(ByVal bEnabled As Boolean)
        If bEnabled = True Then
            gSettings.LaserSwitch = True
        Else
            gSettings.LaserSwitch = False
        End If
    End Sub

    ''' <summary>
    ''' Sets camera auto-detection to 1 or 0 and syncs the Autocrop toggle button.
    ''' m_bLockToggleStateEvent is True only while the toggle is changed from code, giving the
    ''' toggle's handler a flag to check. When UpdateSelectionType is True, the camera selection is
    ''' cleared and SelectionType becomes 1 (on) or 0 (off). gbAutoCrop mirrors the new state.
    ''' </summary>
    Private Sub SwitchAutoSelection(ByVal bEnabled As Boolean, Optional ByVal UpdateSelectionType As Boolean = True)
        If bEnabled Then
            CamControl1.SetAutoDetection(1)
            m_bLockToggleStateEvent = True
            RTB_Autocrop.ToggleState = ToggleState.On
            m_bLockToggleStateEvent = False

            If UpdateSelectionType Then
                CamControl1.SetSelection(0, 0, 0, 0)
                gSettings.SelectionType = 1
            End If

            gbAutoCrop = True
        Else
            CamControl1.SetAutoDetection(0)
            m_bLockToggleStateEvent = True
            RTB_Autocrop.ToggleState = ToggleState.Off
            m_bLockToggleStateEvent = False
            If UpdateSelectionType Then
                CamControl1.SetSelection(0, 0, 0, 0)
                gSettings.SelectionType = 0
            End If

            gbAutoCrop = False
        End If
    End Sub

#End Region

End Class

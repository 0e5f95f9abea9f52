' Main window of the program: it drops its title bar but keeps a sizable frame, applies ribbon
' themes from XML files in the application folder, and opens a ScreenControl window that stays on
' top next to it. Load must run before the key and close handlers, because they call ScrCtrl
' without checking it. Resize keeps the maximized bounds equal to the current screen's working
' area and re-centres a label and a 16:9 panel. Closing first sets m_bExit so that later Resize
' events do nothing, then shuts ScrCtrl down. When ScrCtrl closes, its camera control is stopped
' and released.
Imports Telerik.WinControls

Public Class Form1

#Region "hide title bar"
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' WS_CAPTION covers two style bits, and one of them is WS_DLGFRAME, so clearing it and
            ' then setting WS_DLGFRAME again removes only the title bar; WS_THICKFRAME keeps the
            ' resizing border.
            cp.Style = cp.Style And Not WS_CAPTION
            cp.Style = cp.Style Or WS_DLGFRAME
            cp.Style = cp.Style Or WS_THICKFRAME
            Return cp
        End Get
    End Property

    Public Const WS_CAPTION As Integer = &HC00000
    Public Const WS_DLGFRAME As Integer = &H400000
    Public Const WS_THICKFRAME As Integer = &H40000

#End Region

    Public WithEvents ScrCtrl As ScreenControl

    Private Sub SetFormMaxSize()
        Dim screenRect As Rectangle
        screenRect = Screen.GetWorkingArea(Location())
        ' Uses the working area of the screen that contains the form's location, so a maximized
        ' window leaves the taskbar visible; calling it again on each resize picks up a move to
        ' another monitor.
        Me.MaximizedBounds = New Rectangle(screenRect.Left, screenRect.Top, screenRect.Width, screenRect.Height)
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Set first so that any Resize raised while windows close returns early instead of laying
        ' out controls.
        m_bExit = True
        ScrCtrl.DisableLargePreview()
        ' Set before Hide and Close, so the flag is already true when ScrCtrl_FormClosing runs.
        ScrCtrl.m_bExitcontrol = True
        ScrCtrl.Hide()
        ScrCtrl.Close()
    End Sub

    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Volume keys are suppressed both here and in KeyUp, so the form's controls never receive
        ' them.
        If (e.KeyCode = Keys.VolumeUp Or e.KeyCode = Keys.VolumeDown) Then
            e.SuppressKeyPress = True
            e.Handled = True
        End If
    End Sub

    Private Sub Form1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ' Forwarded before the volume check, so ScrCtrl still sees volume keys.
        ScrCtrl.KeyHandling(e)
        If (e.KeyCode = Keys.VolumeUp Or e.KeyCode = Keys.VolumeDown) Then
            e.SuppressKeyPress = True
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Guards Resize, which can fire during InitializeComponent, before Load has created ScrCtrl.
    ''' </summary>
    Public ScrCtrlInitialized As Boolean
    Private m_bExit As Boolean
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        m_bExit = False

        'RadRibbon
        RadRibbonBar.EnableKeyMap = False  'so that it won't eat up our keys
        ' Any loaded themes are cleared, then two theme files are loaded from the executable's
        ' folder; the ribbon is then bound to them by class name and theme name.
        RadThemeManager1.LoadedThemes.Clear()
        Dim myThemeSource As New Telerik.WinControls.ThemeSource
        myThemeSource.StorageType = ThemeStorageType.File
        myThemeSource.ThemeLocation = My.Application.Info.DirectoryPath & "\landator4th_theme_Telerik_WinControls_UI_RadRibbonBar.xml"
        RadThemeManager1.LoadedThemes.Add(myThemeSource)
        myThemeSource = Nothing
        myThemeSource = New Telerik.WinControls.ThemeSource
        myThemeSource.StorageType = ThemeStorageType.File
        myThemeSource.ThemeLocation = My.Application.Info.DirectoryPath & "\landator4th_theme_Repository.xml"
        RadThemeManager1.LoadedThemes.Add(myThemeSource)
        myThemeSource = Nothing
        RadRibbonBar.ThemeClassName = "Telerik.WinControls.UI.RadRibbonBar"
        RadRibbonBar.ThemeName = "landator4th_theme"

        ScrCtrl = New ScreenControl
        ScrCtrlInitialized = True
        ScrCtrl.Show()
        ScrCtrl.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
        ScrCtrl.TopMost = True
        ' Placement uses only this form's Width and Height, not its Left or Top: 4 pixels in from
        ' the right edge, centred vertically.
        ScrCtrl.Left = Me.Width - ScrCtrl.Width - 4
        ScrCtrl.Top = (Me.Height - ScrCtrl.Height) / 2
        Demolabel.Left = (Me.Width - Demolabel.Width) / 2
        Demolabel.Top = (Me.Height - Demolabel.Height) / 2
        TabItem1.Visibility = Telerik.WinControls.ElementVisibility.Visible
        SetFormMaxSize()

        RadRibbonBar.Expanded = False

    End Sub


    Private Sub Form1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
        If e.Delta > 0 Then
        Else
        End If
    End Sub

    Private Sub Form1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        If m_bExit Then
            Return
        End If

        If ScrCtrlInitialized Then
            Try
                If Me.DesktopLocation.X < -30000 Then 'iconified
                    Try
                    Catch ex1 As Exception

                    End Try
                Else
                    Try
                    Catch ex2 As Exception

                    End Try
                End If
            Catch ex3 As Exception

            End Try
        End If

        SetFormMaxSize()
        Try
            Demolabel.Left = (Me.Width - Demolabel.Width) / 2
        Catch e2 As Exception
        End Try
        Try
            Demolabel.Top = (Me.Height - Demolabel.Height) / 2
        Catch e2 As Exception
        End Try

        ' Panel is 80% of the form width, at least 600, with 16:9 height of at least 400, centred
        ' and never negative; e.g. form 1000 wide gives 800 by 450 at left 100, while a 600-wide
        ' form gives 480, raised to 600, and height 337.5, raised to 400.
        Panel1.Width = Math.Max(Me.Width * 0.8, 600)
        Dim CONST_WIDTH_HEIGHT_RATIO As Double = 16 / 9
        Panel1.Height = Math.Max(Panel1.Width / CONST_WIDTH_HEIGHT_RATIO, 400)
        Panel1.Left = Math.Max(0, (Me.Width - Panel1.Width) / 2)
        Panel1.Top = Math.Max(0, (Me.Height - Panel1.Height) / 2)
    End Sub

    Private Sub BitmapViewer1_ScrollChanged(ByVal sender As Object, ByVal e As Atalasoft.Imaging.WinControls.ScrollEventArgs) Handles BitmapViewer1.ScrollChanged
    End Sub


    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub EnableLargePreview()
    End Sub
    Private Sub DisableLargePreview()
    End Sub

    Private Sub ScrCtrl_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles ScrCtrl.FormClosing
        Try
            ' Separate Try blocks, so a failure in StopLive still lets ExitControl run.
            ScrCtrl.CamControl1.StopLive()
        Catch ex As Exception

        End Try

        Try
            ScrCtrl.CamControl1.ExitControl()
        Catch ex As Exception

        End Try

    End Sub


    Private Sub RadMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadMenuItem1.Click
        ' Closing raises Form1_FormClosing, which also closes ScrCtrl.
        Me.Close()
    End Sub

End Class

' Holds the designer-managed disposal and the member declarations of Form2, a Windows Forms window
' built from Telerik ribbon, gallery and menu elements together with a camera control, split
' containers and a table layout. Beyond the controls, it declares the form's working state:
' timers, lock objects and Boolean guard flags around snapshots, settings and language objects,
' preview and progress windows, window-style constants and a kernel32 import for short path names.
' Disposal cleans up the designer's components container and then always hands over to the base
' Form.
Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form dispose its window handle and child controls even
        ' if disposing the components container throws.
        Try
            ' disposing is False when the call comes from the finalizer, and managed objects must
            ' not be touched then; components stays Nothing when the designer created no
            ' components that need it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these elements' events, and assigning a new object
    ''' to a field moves those handlers to it automatically.
    ''' </summary>
    Friend WithEvents RadGalleryItem15 As Telerik.WinControls.UI.RadGalleryItem
    Friend WithEvents RadGalleryItem16 As Telerik.WinControls.UI.RadGalleryItem
    Friend WithEvents RadGalleryItem17 As Telerik.WinControls.UI.RadGalleryItem
    Friend WithEvents RadGalleryItem18 As Telerik.WinControls.UI.RadGalleryItem
    Friend WithEvents RadGalleryItem19 As Telerik.WinControls.UI.RadGalleryItem
    Friend WithEvents RadGalleryItem20 As Telerik.WinControls.UI.RadGalleryItem
    Friend WithEvents RB_GotToArchiveFolder As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RB_SetArchiveFolder As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadMenuItem1 As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItem2 As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItem3 As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadRibbonBarChunk11 As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents Profile_Color_small As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents Profile_Grey_Small As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents Profile_BW_small As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadRibbonBarChunk13 As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents RadButtonElement1 As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadRibbonBarChunk15 As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents Profile_Color_Image As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadRibbonBarChunk17 As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents RTB_Autocrop As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents RadRibbonBarCommandTab1 As Telerik.WinControls.UI.RibbonTab
    Friend WithEvents RadRibbonBarCommandTab3 As Telerik.WinControls.UI.RibbonTab
    Friend WithEvents RadRibbonBarCommandTab4 As Telerik.WinControls.UI.RibbonTab
    Friend WithEvents RadThemeManager1 As Telerik.WinControls.RadThemeManager
    Friend WithEvents RTB_Kompaktmodus As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents VelmeVia1 As VelmeVia.VelmeVia
    Friend WithEvents RB_Tutorial As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadMenuItem4 As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuSeparatorItem1 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RB_PDFPlus As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents CamControl1 As sceye_menucam2.CamControl
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents RTB_TimeScan As Telerik.WinControls.UI.RadToggleButtonElement

#Region "Class Variables"
#Region "Constants"

    'This product's license name.
    Private Const g_LicenceName As String = "alririo-3rd"

    'This product's license key.
    Private Const g_LicenceKey As String = "YOUR-LICENCE-KEY"

#End Region
    Private g_bFormLoaded As Boolean

    ' Disable the close button
    Public Const WM_SYSCOMMAND As Integer = &H112
    ''' <summary>
    ''' WS_CAPTION is the sum of WS_BORDER and WS_DLGFRAME: &amp;HC00000 minus &amp;H400000 leaves
    ''' &amp;H800000, so clearing the caption bit also removes the dialog frame.
    ''' </summary>
    Public Const WS_CAPTION As Integer = &HC00000
    Public Const WS_DLGFRAME As Integer = &H400000
    ''' <summary>
    ''' WS_THICKFRAME is the style bit that gives a window its sizing border.
    ''' </summary>
    Public Const WS_THICKFRAME As Integer = &H40000


    'ShortPathName
    Private Const MAX_PATH As Integer = 260

    ''' <summary>
    ''' Auto picks the Unicode entry point on NT-based Windows, and the StringBuilder needs a
    ''' capacity of at least cchBuffer. The function returns the number of characters copied without
    ''' the null, the required size if the buffer is too small, or 0 on failure.
    ''' </summary>
    Private Declare Auto Function GetShortPathName Lib "kernel32" (ByVal lpszLongPath As String, ByVal lpszShortPath As System.Text.StringBuilder, ByVal cchBuffer As Integer) As Integer

    Private State As Boolean

    ''' <summary>
    ''' SyncLock on Nothing raises an exception, so both lock objects have to be created before any
    ''' snapshot code locks on them.
    ''' </summary>
    Private m_objSyncLock_Snapshot As Object
    Private m_objSyncLock_SnapshotList As Object
    ''' <summary>
    ''' This task list is shared state, so reads and writes to it belong under
    ''' m_objSyncLock_SnapshotList.
    ''' </summary>
    Private m_lstSnapshotTasks As List(Of SnapshotTask)
    Private WithEvents m_tmrSnapshotTasks As Timer
    ''' <summary>
    ''' A Mutex is owned by the thread that acquired it and must be released on that same thread.
    ''' </summary>
    Private m_mutex_Snapshot As System.Threading.Mutex
    Private g_bLockSnapshot As Boolean


    ''' <summary>
    ''' MultiDetection class to handle several repeating actions
    ''' </summary>
    ''' <remarks></remarks>
    Private m_MultiDetectFiles As clsMultiDetectHandler
    Private g_bLockRibbonBarEvents As Boolean

    ''' <summary>
    ''' Graphics and Bitmap objects hold GDI handles, so they need an explicit Dispose when they are
    ''' replaced.
    ''' </summary>
    Private Panel5BackgroundImage As Image
    Private Panel5BackgroundGraphics As Graphics
    Private Panel5BackgroundBitmap1 As Bitmap

    Private WithEvents gLanguage As Telratro.ClsLanguage

    Private WithEvents m_IntroHelp As ctrlIntroHelp

    Dim strTempPath As String
    Dim strArchiveFolder As String

    'OpenFileDialog
    Dim g_strFilename As String

    Dim gSettings As ClsSettings

    Private WithEvents Preview As Form4
    Private bPreventPreview As Boolean

    Dim gbLiveStreamOn As Boolean

    Private WithEvents Timer_MouseOverFileItem As Timer
    Private WithEvents Timer_InitCamera As Timer
    Private WithEvents Timer_CheckForUpdates As Timer
    Private WithEvents Timer_SetFormMaxSize As Timer
    Private WithEvents Timer_SetTimeLimitations As Timer

    ''' <summary>
    ''' Disable Scan Button for some seconds after Button was pushed to prevent multiple scans
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents Timer_EnableScanButton As Timer

    'Globally used progress bar
    Private gFrmProgress As FrmProgress
    ''' <summary>
    ''' This second progress window is kept apart from gFrmProgress, so each one can be shown or
    ''' closed without affecting the other.
    ''' </summary>
    Private gFrmProgressFileList As FrmProgress

    Dim gbAutoCrop As Boolean
    Dim gbAutoWhiteBalance As Boolean

    'Show a number for zoom percent value
    Private WithEvents gShowOSDTimer As Timer

    Private WithEvents gHinweisDialog As FrmHinweisDialog

    Private WithEvents gFrmSoftwareSettings As FrmSoftwareSettings
    Private WithEvents gStartupDialog As Timer


    Private bSceyeInitialized As Boolean
    Dim gFirmwareVersion As Integer
    Dim gbRescale As Boolean

    Dim gbAsynchronousWork As Boolean

    Dim gCameraArmOpen As Boolean

    'Variable erhält Werte von gTabelle
    Private m_strPageTitle As String

    'Variables for mouse over behavior of file item
    Dim g_FileInfoHoverItem As FileInfo
    ''' <summary>
    ''' This is a screen or client point stored together with g_FileInfoHoverItem, so the hover
    ''' timer can tell which file and position the pointer was on.
    ''' </summary>
    Dim g_FileInfoMousePosition As Point

    'Set while FileView1_MouseLeave closes the preview
    Private m_bClosingPreview As Boolean

    'Sidebar menu state
    Private m_bMenuVisible As Boolean

    ''' <summary>
    ''' Wir sperren Snapshot während der Flash leuchtet um gleichzeitiges Anfordern von Snapshots zu vermeiden
    ''' </summary>
    ''' <remarks></remarks>
    Private m_bLockSnapshotDuringFlash As Boolean


    ''' <summary>
    ''' These Boolean guard flags only suppress the events they name, and each one must be reset
    ''' after use, or those events stay ignored.
    ''' </summary>
    Private m_bLockToggleStateEvent As Boolean

    Private m_bLockThumbnailViewEvents As Boolean

    Private m_bLockNewObjectDetectedEvent As Boolean

    Private m_strSnapshotFilename_FromCam As String

    ''' <summary>
    ''' Mit diesem Bezug können wir allle Inhalte referenzieren, die im Autosave-Modus von einer Page stammen
    ''' </summary>
    ''' <remarks></remarks>
    Private m_strSnapshotFilename_Page As Dictionary(Of String, String)

    Private m_iTimeScanInterval As Integer

    Private m_bFormInitialized As Boolean

    ''' <summary>
    ''' A Rectangle stores both the location and the size of the window in one value.
    ''' </summary>
    Private m_rectCurrWindowSizeAndLocation As Rectangle

    Private m_bLockAutoSnapshotToggleStateChanged_Event As Boolean

#End Region
#Region "Class Properties"
    Private WithEvents m_tmrFlashPlayAgain As Timer
    Private WithEvents m_tmrTimeScan As Timer
    ''' <summary>
    ''' This counter is an Integer that goes with m_tmrTimeScan and m_iTimeScanInterval, all three
    ''' being part of the time-scan state.
    ''' </summary>
    Private m_iTimeScanCountdown As Integer
#End Region
End Class

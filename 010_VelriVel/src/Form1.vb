' Holds the main form's designer-declared controls and its per-instance state: a Telerik ribbon
' with buttons, toggles and a combo box, two Atalasoft thumbnail views, context menus, a status
' strip with a progress bar, and a camera control. It also holds the settings, temp-folder paths,
' counters, lock flags and TIFF encoders that the form's handlers share. Shared P/Invoke
' declarations expose an OCR DLL and the kernel32 short-path conversion. Dispose releases the
' designer's component container before the base form tears down the controls.
Imports System.Security
Imports System.Runtime.InteropServices
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Themes
Imports System.Text
Imports System.Windows.Forms
Imports System.Threading
Imports System.Drawing.Imaging
Imports Atalasoft.Imaging
Imports Atalasoft.Imaging.Codec
Imports Atalasoft.Imaging.WinControls
Imports Atalasoft.Imaging.ImageProcessing.Transforms
Imports Atalasoft.Imaging.ImageProcessing
Imports System.Threading.Timer
Imports Atalasoft.Images.Pdf


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form still disposes its window and child controls
        ' even if disposing the component container throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing = True), not
            ' during finalization. The container stays Nothing when the designer added no
            ' components, hence the check.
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
    ''' WithEvents lets handler methods attach to these controls through Handles clauses.
    ''' Reassigning a field rewires those handlers to the new instance.
    ''' </summary>
    Friend WithEvents RadRibbonBar1 As Telerik.WinControls.UI.RadRibbonBar
    Friend WithEvents TabItem1 As Telerik.WinControls.UI.TabItem
    Friend WithEvents RButton_Scan As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents Group_Capture As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents Group_Filename As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents RButton_Dateiname As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents Group_DocStack As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents Group_Licence As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents RButton_Licence As Telerik.WinControls.UI.RadButtonElement

    Friend WithEvents RButton_DeletePages As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadMenuItem1 As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RButton_MoveFiles As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RButton_View As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RButton_Email As Telerik.WinControls.UI.RadButtonElement

    Friend WithEvents RadRibbonBarChunk5 As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents RTButton_Sound As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents TabItem2 As Telerik.WinControls.UI.TabItem
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents RTButton_AlwaysA4 As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents RTButton_Preview As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CtxMenu_MergePages As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RButton_MergePages As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RTButton_UseLandatorViewer As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Both thumbnail views are Atalasoft controls, so image loading and thumbnail rendering happen
    ''' inside that library.
    ''' </summary>
    Friend WithEvents PageBufferThumb As Atalasoft.Imaging.WinControls.ThumbnailView
    Friend WithEvents FileThumb As Atalasoft.Imaging.WinControls.ThumbnailView
    Friend WithEvents Group_Twain As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents RButton_Twain As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadRibbonBarCommandTab1 As Telerik.WinControls.UI.RibbonTab
    Friend WithEvents RadRibbonBarCommandTab2 As Telerik.WinControls.UI.RibbonTab
    Friend WithEvents RadThemeManager1 As Telerik.WinControls.RadThemeManager
    Friend WithEvents RTButton_InsertBarcodeSeparatorPage As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents CtxMenu_SplitPages As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CtxMenu_CloseBuffer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Group_Settings_TimeSettings As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents RB_AdjustTimeSettings As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents Group_Help As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents RB_Help As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadRibbonBarButtonGroup1 As Telerik.WinControls.UI.RadRibbonBarButtonGroup
    Friend WithEvents RTButton_Autocapture As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents RTButton_MultiPageAssistent As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents RTButton_AutoExport As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents RCombo_AutoExportProfile As Telerik.WinControls.UI.RadComboBoxElement
    Friend WithEvents RadComboBoxItem1 As Telerik.WinControls.UI.RadComboBoxItem
    Friend WithEvents RadComboBoxItem2 As Telerik.WinControls.UI.RadComboBoxItem
    Friend WithEvents RadComboBoxItem3 As Telerik.WinControls.UI.RadComboBoxItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CtxMenu_RenameFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CamControl1 As sceye_menucam2.CamControl
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' The type is nested in Form1, so its members are defined on this class.
    ''' </summary>
    Private m_ProgressData As Form1.ProgressData

    'Verwendet vom Thread 
    Private m_bStopBackgroundWorker As Boolean

    'Telratro Languageoptions
    Private m_clsLanguage As Telratro.ClsLanguage
    'Style Settings

    Public Const WS_CAPTION As Integer = &HC00000
    ''' <summary>
    ''' WS_CAPTION (&amp;HC00000) is WS_BORDER (&amp;H800000) plus this bit, so clearing WS_CAPTION
    ''' from a window style also clears the dialog frame.
    ''' </summary>
    Public Const WS_DLGFRAME As Integer = &H400000
    ''' <summary>
    ''' The sizing border is a separate bit, so removing the caption leaves a resizable frame unless
    ''' this bit is cleared too.
    ''' </summary>
    Public Const WS_THICKFRAME As Integer = &H40000


    'Globale OCR Methoden
    'Delcaration of unmanaged DLL entries (globale Methoden!)
    'from DLL
    <DllImport("sc_ocr.dll", EntryPoint:="Init", CharSet:=CharSet.Ansi)> _
    Public Shared Function Init(ByVal strPDFPath As String, ByVal strLanguage As String) As Int16
    End Function

    ''' <summary>
    ''' Like Init, it takes ANSI strings because of CharSet.Ansi and returns an Int16 status code.
    ''' </summary>
    <DllImport("sc_ocr.dll", EntryPoint:="AddPage", CharSet:=CharSet.Ansi)> _
    Public Shared Function AddPage(ByVal strPagePath As String, ByVal iResolution As Int16, ByVal iColormode As Int16) As Int16
    End Function

    ''' <summary>
    ''' Commit takes no arguments, so whatever Init and AddPage accumulated must be held inside the
    ''' DLL between calls, not passed back and forth.
    ''' </summary>
    <DllImport("sc_ocr.dll", EntryPoint:="Commit", CharSet:=CharSet.Ansi)> _
    Public Shared Function Commit() As Int16
    End Function

    '---------------------------------
    ' convert a long filename in its 8.3 notation
    <DllImport("kernel32.dll", CharSet:=CharSet.Auto, SetLastError:=True)> Public Shared Function GetShortPathName( _
    ByVal longPath As String, _
    <MarshalAs(UnmanagedType.LPTStr)> _
    ByVal ShortPath As System.Text.StringBuilder, _
    <MarshalAs(UnmanagedType.U4)> ByVal bufferSize As Integer) As Integer
    End Function

    'Konvertiere denLangen Dateinamen in shortnotation (8.3)
    Private Declare Function apiGetShortPathName Lib "Kernel32" Alias _
        "GetShortPathNameA" (ByVal lpszLongPath As String, ByVal _
        lpszShortPath As String, ByVal cchBuffer As Integer) As Integer

    'Property for autofeed
    Private m_bAutoFeedInsertBarCodePage As Boolean
    ''' <summary>
    ''' All autofeed fields start False or 0 until code assigns them, so a DPI or color mode of 0
    ''' means "not yet set by code".
    ''' </summary>
    Private m_bAutoFeedGUI As Boolean
    Private m_bAutoFeedLaserSet As Boolean
    Private m_bAutoFeedLaserOn As Boolean
    Private m_iAutoFeedColorMode As Integer
    Private m_iAutoFeedDPI As Integer
    Private m_bAutoFeedCloseAppWithTransfer As Boolean
    ''' <summary>
    ''' Kept apart from m_iAutoFeedColorMode, so a flag can tell an explicitly chosen value from the
    ''' 0 default.
    ''' </summary>
    Private m_bAutoFeedColorModeSet As Boolean
    ''' <summary>
    ''' Pairs with m_iAutoFeedDPI in the same way, since a DPI of 0 cannot by itself show whether a
    ''' value was supplied.
    ''' </summary>
    Private m_bAutoFeedResolutionSet As Boolean

    'Property Page-Snapshot-Modus oder Document Autocapture 
    Private m_bPageSnapshotMode As Boolean

    'Variables for Documentation
    Private m_strTempfolder As String
    ''' <summary>
    ''' The paths start as Nothing, so any code that builds file names from them needs them assigned
    ''' first.
    ''' </summary>
    Private m_strTempFolder_Thumbs As String
    Private m_strTempFolder_Multipage As String
    Private m_strTempFolder_OCR As String
    Private m_strPageTempFolder As String
    Private m_strPageTempFolder_Thumbs As String
    Private m_strSnapshotFilename As String 'Speichern des letzten Snapshots zB: 003_Page.jpg
    ''' <summary>
    ''' A Long counter gives far more range than an Integer when it grows on each timer tick.
    ''' </summary>
    Private m_Timer_Tick_Counter As Long
    Private m_strUserLic As String
    Private m_Sound As String
    Private m_FirstTime As Boolean
    Private m_bUseLandatorViewer As Boolean
    ''' <summary>
    ''' Declared as Long, so code compares it numerically rather than as a Boolean.
    ''' </summary>
    Private m_AlwaysA4Format As Long
    Private m_strDateiName As String
    ''' <summary>
    ''' Starts as Nothing until a target folder is chosen, so a first move or save has no previous
    ''' folder to offer.
    ''' </summary>
    Private m_strLastTargetFolder As String
    Private m_iColormode As Integer
    Private m_iContrast As Integer
    Private m_iSaveDPI As Integer
    Private m_iSaveAddParam As Integer
    Private m_iDefaultCompression As Integer
    Private m_bPreview As Boolean

    'locks
    Private m_bLockEvents As Boolean
    ''' <summary>
    ''' Both flags start False, so events are unlocked and the form counts as not initialized until
    ''' code sets them.
    ''' </summary>
    Private m_bInitialized As Boolean
    ''' <summary>
    ''' A plain Boolean; it blocks a new snapshot only where the code checks it before starting one.
    ''' </summary>
    Private m_bLockSnapshot As Boolean

    'TIFF Optionen --> mytf_jpg = tiff 1 seite komprimiertes JPG
    '                  mytf_tif = tiff 1 seite tif
    Private m_iPageTimeoutCount As Integer

    ''' <summary>
    ''' Both encoders are created when the form instance is constructed, so they exist before any
    ''' load handler runs. Keeping two lets each keep its own settings instead of reconfiguring one
    ''' encoder between JPEG-compressed and plain TIFF saves.
    ''' </summary>
    Private mytf_jpg As New TiffEncoder
    ''' <summary>
    ''' Separate instance from mytf_jpg, so changing one encoder's settings does not affect the
    ''' other.
    ''' </summary>
    Private mytf_tif As New TiffEncoder

    'Variables for Timer 

    'Variable - FrmPreview 
    Private m_frmPreview As FrmPreview

    ''' <summary>
    ''' Counters start at 0 and are only as current as the last code that counted the folder.
    ''' </summary>
    Private m_iFolderThumbsCount As Integer
    Private m_iPageFolderFileCount As Integer
    ''' <summary>
    ''' An Integer tops out at 2,147,483,647, which bounds the largest folder size this field can
    ''' hold.
    ''' </summary>
    Private m_iPageFolderFolderSize As Integer

    ''' <summary>
    ''' The folder counts are kept apart from the page-folder counts, so the two folders are tracked
    ''' independently.
    ''' </summary>
    Private m_iFolderFileCount As Integer
    Private m_iFolderFolderSize As Integer

    'Variable Progressanzeige VelriVel
    Private m_frmProgress As frmProgress

    'Variable Registry-Object
    Private m_clsRegistry As ClsRegistry

    Private m_bAutoWhiteBalance As Boolean
    ''' <summary>
    ''' Starts at 0, which is also a valid first index, so code cannot tell "no previous selection"
    ''' from "first item" by this value alone.
    ''' </summary>
    Private m_iComboBoxPrevIndex As Integer

    ''' <summary>
    ''' Defaults to 0 until a mode is assigned.
    ''' </summary>
    Private m_iAutoCropMultiMode As Integer

    ''' <summary>
    ''' Private objects created per form instance, suitable as SyncLock targets that no outside code
    ''' can lock.
    ''' </summary>
    Private m_objDoRefresh1Lock As New Object
    ''' <summary>
    ''' A second, separate lock object, so the two refresh paths can be serialized independently
    ''' without blocking each other.
    ''' </summary>
    Private m_objDoRefresh2Lock As New Object

End Class

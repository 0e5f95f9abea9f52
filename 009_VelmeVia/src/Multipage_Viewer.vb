' Declares the designer-held half of a Windows Forms user control: the child controls it hosts (a
' Telerik carousel, trackbar and context menu, an Atalasoft workspace viewer, printing components
' and option menus), private state fields for paths, zoom limits, save settings and dirty flags,
' and the public events it exposes. The fields stay unset here and get their values from code
' outside this part of the partial class. A Win32 import converts client coordinates to screen
' coordinates, and the Dispose override releases the designer component container before the base
' control.
Imports System.Runtime.InteropServices
Imports Atalasoft.Imaging
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Multipage_Viewer
    Inherits System.Windows.Forms.UserControl

#Region "Attributes Declaration"
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Each WithEvents field lets Handles clauses bind to this control's events, and assigning a
    ''' new instance to the field moves those bindings from the old instance to the new one
    ''' automatically.
    ''' </summary>
    Friend WithEvents MyRadCarousel As Telerik.WinControls.UI.RadCarousel
    Friend WithEvents TLP1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents PanelCarousel As System.Windows.Forms.Panel
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handlers can touch the controls
    ''' declared here without marshalling.
    ''' </summary>
    Friend WithEvents PB_Timer As System.Windows.Forms.Timer
    Friend WithEvents RadContextMenu As Telerik.WinControls.UI.RadContextMenu
    Friend WithEvents RadTrackBar_Page As Telerik.WinControls.UI.RadTrackBar
    Friend WithEvents ImageList_ContextMenu As System.Windows.Forms.ImageList
    Friend WithEvents RadMenuSeparatorItem1 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RadMenuSeparatorItem2 As Telerik.WinControls.UI.RadMenuSeparatorItem
    Friend WithEvents RMI_Print As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RMI_SelectionCut As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RMI_SelectionCopy As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RMI_CropToSelection As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RMI_DelPage As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RMI_MovePage As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RMI_RotatePageRight As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RMI_RotatePageLeft As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadThemeManager_Carousel As Telerik.WinControls.RadThemeManager
    ''' <summary>
    ''' The Atalasoft viewer is declared alongside the Telerik carousel, so one control holds both a
    ''' page strip and a single-image display.
    ''' </summary>
    Friend WithEvents WorkspaceViewer1 As Atalasoft.Imaging.WinControls.WorkspaceViewer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Three printing components sit side by side: the framework print document and dialog, and the
    ''' Atalasoft ImagePrintDocument.
    ''' </summary>
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents ImagePrintDocument1 As Atalasoft.Imaging.WinControls.ImagePrintDocument
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AusschneidenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZuschneidenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OptionsButton As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip_Options As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ZoomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OverviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PageHeightToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PageWidthToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ZoomInToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomOutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewerOptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowBackgroundImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowReflectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ZoomByUsingScrollWheelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowBigThumbsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents RMI_RotatePageAngle As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuSeparatorItem3 As Telerik.WinControls.UI.RadMenuSeparatorItem

    Private m_strLngPath As String
    Private m_strThemePath As String
    Private m_strTempPath As String
    Private m_strLoadedFilename As String
    Private m_strLoadedPageFilename As String
    Private m_strDefaultExtension As String
    Private m_strOCRLanguage As String
    Private m_bLockCarousel As Boolean
    ''' <summary>
    ''' These two bars have no WithEvents, so no Handles clause can bind their events; handlers
    ''' would have to be attached with AddHandler.
    ''' </summary>
    Private MyProgressbar As Telerik.WinControls.UI.RadProgressBar
    Private MyRadWaitingBar As Telerik.WinControls.UI.RadWaitingBar
    Private PageOffset As Integer 'Einstellung wäre wichtig, denn ebend doch eine persönliche Vorliebe
    Public m_PagePrefix As String
    Public m_TotalPagesPrefix As String
    Private m_SaveFormat As SaveFormat
    Private m_SaveCompression As SaveCompression

    ''' <summary>
    ''' The Integer zoom fields start at zero and the Boolean flags start False until code assigns
    ''' them, so any code reading them first sees those defaults.
    ''' </summary>
    Private m_bViewerMode As Boolean
    Private m_iZoomValue As Integer
    Private m_iZoomMinimum As Integer
    Private m_iZoomMaximum As Integer

    Private m_iOpenedIndex As Integer
    Private m_bContextMenuVisible As Boolean

    Private m_bLockSelectedIndexChangedEvent As Boolean

    Private m_ThumbSize As System.Drawing.Size

    Private m_bViewerPageDirty As Boolean

    ''' <summary>
    ''' The dictionary stays Nothing until it is created elsewhere; indexing it before then throws a
    ''' NullReferenceException.
    ''' </summary>
    Private m_strDictLanguage As Dictionary(Of String, String)

    Private m_bDirty As Boolean

    Private m_bWorkspaceViewerDirty As Boolean

    Private m_bShowPageTooltip As Boolean

    ''' <summary>
    ''' Holds an Atalasoft MouseToolType value, the enum the workspace viewer uses to select its
    ''' mouse tool.
    ''' </summary>
    Private m_MouseTool As Atalasoft.Imaging.WinControls.MouseToolType

    Private strRegistryFolderName As String

#End Region

#Region "Events"
#Region "Scan"
    ''' <summary>
    ''' RaiseEvent on an event with no subscribers does nothing, so these notifications are optional
    ''' for the hosting form.
    ''' </summary>
    Public Event ScanRequest As ScanRequestEventHandler
    Public Event Messages As MessagesEventHandler
#End Region

    'Event to read from Registry
    Public Event ReadRegistry As ReadRegistryEventHandler
    ''' <summary>
    ''' Like ReadRegistry, this event passes registry access out to subscribers, and the control
    ''' holds no registry code of its own.
    ''' </summary>
    Public Event WriteRegistry As WriteRegistryEventHandler

    ''' <summary>
    ''' Exposed as an event, so the host form, not this control, supplies the window position when
    ''' it is requested.
    ''' </summary>
    Public Event GetCurrentWindowPosition As GetCurrentWindowPositionEventHandler

#End Region

#Region "Scancode"
    ''' <summary>
    ''' ClientToScreen rewrites the ByRef Point in place from client to screen coordinates and
    ''' returns False on failure; Drawing.Point's two Int32 fields match the Win32 POINT layout.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="ClientToScreen")> _
    Private Shared Function ClientToScreen(ByVal hWnd As IntPtr, ByRef lpPoint As System.Drawing.Point) As Boolean
    End Function
#End Region

#Region "Windows Form Designer generated code"

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees the base control is disposed even if disposing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from finalization, and managed components are
            ' left alone because they may already be finalized.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Dispose releases the window handle and the child controls the UserControl
            ' owns.
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

End Class

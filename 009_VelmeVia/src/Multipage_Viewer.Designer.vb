Partial Public Class Multipage_Viewer

    ''' <summary>
    ''' Builds the controls, then sets the state the code expects before the first load: three
    ''' padding items at each end, zoom levels 0 to 10, an empty temp path (the first load makes
    ''' the default temp folder) and an empty language dictionary.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        PageOffset = 3
        m_iZoomMinimum = 0
        m_iZoomMaximum = 10
        m_iOpenedIndex = -1
        m_strTempPath = ""
        m_strLoadedFilename = ""
        m_strLoadedPageFilename = ""
        m_strDefaultExtension = ".tiff"
        m_strOCRLanguage = "EN"
        strRegistryFolderName = "VelmeVia"
        m_strDictLanguage = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        m_ThumbSize = New System.Drawing.Size(200, 200)
        m_SaveFormat = SaveFormat.JPEG
        m_SaveCompression = SaveCompression.quality_70
        m_MouseTool = Atalasoft.Imaging.WinControls.MouseToolType.Magnifier
        m_bShowPageTooltip = True
        SetLanguage()
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TLP1 = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelCarousel = New System.Windows.Forms.Panel()
        Me.MyRadCarousel = New Telerik.WinControls.UI.RadCarousel()
        Me.WorkspaceViewer1 = New Atalasoft.Imaging.WinControls.WorkspaceViewer()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OptionsButton = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.RadTrackBar_Page = New Telerik.WinControls.UI.RadTrackBar()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_ContextMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.PB_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.m_tmrZoom = New System.Windows.Forms.Timer(Me.components)
        Me.m_TimerScanRequest = New System.Windows.Forms.Timer(Me.components)
        Me.m_tmrTempFolderUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.RadThemeManager_Carousel = New Telerik.WinControls.RadThemeManager(Me.components)
        Me.RadContextMenu = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.RMI_Print = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem1 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RMI_SelectionCut = New Telerik.WinControls.UI.RadMenuItem()
        Me.RMI_SelectionCopy = New Telerik.WinControls.UI.RadMenuItem()
        Me.RMI_CropToSelection = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem2 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RMI_DelPage = New Telerik.WinControls.UI.RadMenuItem()
        Me.RMI_MovePage = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem3 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.RMI_RotatePageLeft = New Telerik.WinControls.UI.RadMenuItem()
        Me.RMI_RotatePageRight = New Telerik.WinControls.UI.RadMenuItem()
        Me.RMI_RotatePageAngle = New Telerik.WinControls.UI.RadMenuItem()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.ImagePrintDocument1 = New Atalasoft.Imaging.WinControls.ImagePrintDocument()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AusschneidenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZuschneidenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Options = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OverviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PageHeightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PageWidthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ZoomInToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomOutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewerOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowBackgroundImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowReflectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ZoomByUsingScrollWheelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowBigThumbsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TLP1.SuspendLayout()
        Me.PanelCarousel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TLP1: the carousel panel above the page trackbar
        '
        Me.TLP1.ColumnCount = 1
        Me.TLP1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TLP1.Controls.Add(Me.PanelCarousel, 0, 0)
        Me.TLP1.Controls.Add(Me.RadTrackBar_Page, 0, 1)
        Me.TLP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TLP1.Margin = New System.Windows.Forms.Padding(0)
        Me.TLP1.Name = "TLP1"
        Me.TLP1.RowCount = 2
        Me.TLP1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TLP1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        '
        'PanelCarousel: the viewer, label and buttons lie over the carousel
        '
        Me.PanelCarousel.Controls.Add(Me.Label1)
        Me.PanelCarousel.Controls.Add(Me.Button1)
        Me.PanelCarousel.Controls.Add(Me.OptionsButton)
        Me.PanelCarousel.Controls.Add(Me.WorkspaceViewer1)
        Me.PanelCarousel.Controls.Add(Me.MyRadCarousel)
        Me.PanelCarousel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelCarousel.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelCarousel.Name = "PanelCarousel"
        '
        'MyRadCarousel
        '
        Me.MyRadCarousel.BackColor = System.Drawing.Color.White
        Me.MyRadCarousel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyRadCarousel.Name = "MyRadCarousel"
        '
        'WorkspaceViewer1
        '
        Me.WorkspaceViewer1.AntialiasDisplay = Atalasoft.Imaging.WinControls.AntialiasDisplayMode.ReductionOnly
        Me.WorkspaceViewer1.BackColor = System.Drawing.Color.White
        Me.WorkspaceViewer1.Magnifier.BackColor = System.Drawing.Color.White
        Me.WorkspaceViewer1.Magnifier.BorderColor = System.Drawing.Color.Black
        Me.WorkspaceViewer1.Name = "WorkspaceViewer1"
        Me.WorkspaceViewer1.Size = New System.Drawing.Size(200, 200)
        Me.WorkspaceViewer1.Visible = False
        '
        'Label1: page number
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 10.0!)
        Me.Label1.Name = "Label1"
        Me.Label1.Visible = False
        '
        'OptionsButton
        '
        Me.OptionsButton.Name = "OptionsButton"
        Me.OptionsButton.Size = New System.Drawing.Size(75, 25)
        Me.OptionsButton.Text = "Options"
        '
        'Button1: scan
        '
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 25)
        Me.Button1.Visible = False
        '
        'RadTrackBar_Page
        '
        Me.RadTrackBar_Page.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadTrackBar_Page.Name = "RadTrackBar_Page"
        Me.RadTrackBar_Page.Size = New System.Drawing.Size(200, 30)
        Me.RadTrackBar_Page.Visible = False
        '
        'ImageList: entry 1 is the empty thumbnail of the padding items
        '
        Me.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList.ImageSize = New System.Drawing.Size(200, 200)
        Me.ImageList.Images.Add(New System.Drawing.Bitmap(200, 200))
        Me.ImageList.Images.Add(New System.Drawing.Bitmap(200, 200))
        '
        'Timers
        '
        Me.PB_Timer.Interval = 500
        Me.m_tmrZoom.Interval = 50
        Me.m_TimerScanRequest.Interval = 50
        Me.m_tmrTempFolderUpdate.Interval = 60000
        '
        'RadContextMenu
        '
        Me.RadContextMenu.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RMI_Print, Me.RadMenuSeparatorItem1, Me.RMI_SelectionCut, Me.RMI_SelectionCopy, Me.RMI_CropToSelection, Me.RadMenuSeparatorItem2, Me.RMI_DelPage, Me.RMI_MovePage, Me.RadMenuSeparatorItem3, Me.RMI_RotatePageLeft, Me.RMI_RotatePageRight, Me.RMI_RotatePageAngle})
        '
        'ContextMenuStrip1: cut and crop of the viewer's selection
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AusschneidenToolStripMenuItem, Me.ZuschneidenToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        '
        'ContextMenuStrip_Options
        '
        Me.ContextMenuStrip_Options.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZoomToolStripMenuItem, Me.ViewerOptionsToolStripMenuItem})
        Me.ContextMenuStrip_Options.Name = "ContextMenuStrip_Options"
        Me.ZoomToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OverviewToolStripMenuItem, Me.ToolStripSeparator1, Me.PageHeightToolStripMenuItem, Me.PageWidthToolStripMenuItem, Me.ToolStripMenuItem2, Me.ToolStripSeparator2, Me.ZoomInToolStripMenuItem, Me.ZoomOutToolStripMenuItem})
        Me.ViewerOptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowBackgroundImageToolStripMenuItem, Me.ShowReflectionToolStripMenuItem, Me.ToolStripSeparator3, Me.ZoomByUsingScrollWheelToolStripMenuItem, Me.ShowBigThumbsToolStripMenuItem})
        '
        'Multipage_Viewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.TLP1)
        Me.DoubleBuffered = True
        Me.Name = "Multipage_Viewer"
        Me.Size = New System.Drawing.Size(588, 481)
        Me.PanelCarousel.ResumeLayout(False)
        Me.PanelCarousel.PerformLayout()
        Me.TLP1.ResumeLayout(False)
        Me.ResumeLayout(False)

        AddHandler Me.Load, AddressOf MultipageViewer_Load
        AddHandler Me.Resize, AddressOf Multipage_Viewer_Resize
        AddHandler Me.MouseWheel, AddressOf Multipage_Viewer_MouseWheel
    End Sub

End Class

Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Security.Permissions
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports LogicNP.FolderViewControl

Imports LogicNP.EnhancedListControl
Imports LogicNP.IconStorage
Imports LogicNP.FileViewControl


Partial Public Class Form2
    Inherits System.Windows.Forms.Form



    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.TabItem1 = New Telerik.WinControls.UI.TabItem
        Me.RadRibbonBarChunk1 = New Telerik.WinControls.UI.RadRibbonBarGroup
        Me.RB_SaveProfile = New Telerik.WinControls.UI.RadButtonElement
        Me.TabItem3 = New Telerik.WinControls.UI.TabItem
        Me.TabItem4 = New Telerik.WinControls.UI.TabItem
        Me.TabItem2 = New Telerik.WinControls.UI.TabItem
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.FolderThumbs = New Atalasoft.Imaging.WinControls.ThumbnailView
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.FolderView1 = New LogicNP.FolderViewControl.FolderView
        Me.FileView1 = New LogicNP.FileViewControl.FileView(Me.components)
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.ImagePrintDocument1 = New Atalasoft.Imaging.WinControls.ImagePrintDocument
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.TabItem6 = New Telerik.WinControls.UI.TabItem
        Me.RadButtonElement14 = New Telerik.WinControls.UI.RadButtonElement
        Me.RadOffice2007ScreenTipElement1 = New Telerik.WinControls.UI.RadOffice2007ScreenTipElement
        Me.RadThemeManager1 = New Telerik.WinControls.RadThemeManager
        Me.RibbonBar = New Telerik.WinControls.UI.RadRibbonBar
        Me.RadRibbonBarCommandTab1 = New Telerik.WinControls.UI.RibbonTab
        Me.RBChunk1 = New Telerik.WinControls.UI.RadRibbonBarGroup
        Me.RB_Snapshot = New Telerik.WinControls.UI.RadButtonElement
        Me.RTB_TimeScan = New Telerik.WinControls.UI.RadToggleButtonElement
        Me.RTB_AutoSnapshot = New Telerik.WinControls.UI.RadToggleButtonElement
        Me.RBChunk2 = New Telerik.WinControls.UI.RadRibbonBarGroup
        Me.RB_Save = New Telerik.WinControls.UI.RadButtonElement
        Me.RadRibbonBarButtonGroup3 = New Telerik.WinControls.UI.RadRibbonBarButtonGroup
        Me.RB_Saveas = New Telerik.WinControls.UI.RadButtonElement
        Me.RB_Autosave = New Telerik.WinControls.UI.RadButtonElement
        Me.RB_CloseDoc = New Telerik.WinControls.UI.RadButtonElement
        Me.RBChunk3 = New Telerik.WinControls.UI.RadRibbonBarGroup
        Me.RB_PDFPlus = New Telerik.WinControls.UI.RadButtonElement
        Me.RB_PDF = New Telerik.WinControls.UI.RadButtonElement
        Me.RB_JPG = New Telerik.WinControls.UI.RadButtonElement
        Me.RB_Email = New Telerik.WinControls.UI.RadButtonElement
        Me.RB_Print = New Telerik.WinControls.UI.RadButtonElement
        Me.RBChunk4 = New Telerik.WinControls.UI.RadRibbonBarGroup
        Me.RB_OpenViewer = New Telerik.WinControls.UI.RadButtonElement
        Me.RadRibbonBarButtonGroup2 = New Telerik.WinControls.UI.RadRibbonBarButtonGroup
        Me.RB_Cut = New Telerik.WinControls.UI.RadButtonElement
        Me.RB_Copy = New Telerik.WinControls.UI.RadButtonElement
        Me.RB_Paste = New Telerik.WinControls.UI.RadButtonElement
        Me.RadRibbonBarChunk13 = New Telerik.WinControls.UI.RadRibbonBarGroup
        Me.RadButtonElement1 = New Telerik.WinControls.UI.RadButtonElement
        Me.RB_Tutorial = New Telerik.WinControls.UI.RadButtonElement
        Me.RadRibbonBarCommandTab3 = New Telerik.WinControls.UI.RibbonTab
        Me.RadRibbonBarChunk8 = New Telerik.WinControls.UI.RadRibbonBarGroup
        Me.Profile_Color_normal = New Telerik.WinControls.UI.RadButtonElement
        Me.Profile_Grey_Normal = New Telerik.WinControls.UI.RadButtonElement
        Me.Profile_BW_normal = New Telerik.WinControls.UI.RadButtonElement
        Me.RadRibbonBarChunk9 = New Telerik.WinControls.UI.RadRibbonBarGroup
        Me.RadGalleryElement1 = New Telerik.WinControls.UI.RadGalleryElement
        Me.RadGalleryItem1 = New Telerik.WinControls.UI.RadGalleryItem
        Me.RadGalleryItem2 = New Telerik.WinControls.UI.RadGalleryItem
        Me.RadGalleryItem3 = New Telerik.WinControls.UI.RadGalleryItem
        Me.RadGalleryItem4 = New Telerik.WinControls.UI.RadGalleryItem
        Me.RadGalleryItem5 = New Telerik.WinControls.UI.RadGalleryItem
        Me.RadGalleryItem6 = New Telerik.WinControls.UI.RadGalleryItem
        Me.RadGalleryItem7 = New Telerik.WinControls.UI.RadGalleryItem
        Me.RadGalleryItem8 = New Telerik.WinControls.UI.RadGalleryItem
        Me.RadGalleryItem9 = New Telerik.WinControls.UI.RadGalleryItem
        Me.RadGalleryItem10 = New Telerik.WinControls.UI.RadGalleryItem
        Me.RadGalleryItem11 = New Telerik.WinControls.UI.RadGalleryItem
        Me.RadGalleryItem12 = New Telerik.WinControls.UI.RadGalleryItem
        Me.RadGalleryItem13 = New Telerik.WinControls.UI.RadGalleryItem
        Me.RadGalleryItem14 = New Telerik.WinControls.UI.RadGalleryItem
        Me.RadGalleryItem15 = New Telerik.WinControls.UI.RadGalleryItem
        Me.RadGalleryItem16 = New Telerik.WinControls.UI.RadGalleryItem
        Me.RadGalleryItem17 = New Telerik.WinControls.UI.RadGalleryItem
        Me.RadGalleryItem18 = New Telerik.WinControls.UI.RadGalleryItem
        Me.RadGalleryItem19 = New Telerik.WinControls.UI.RadGalleryItem
        Me.RadGalleryItem20 = New Telerik.WinControls.UI.RadGalleryItem
        Me.RadRibbonBarChunk11 = New Telerik.WinControls.UI.RadRibbonBarGroup
        Me.Profile_Color_small = New Telerik.WinControls.UI.RadButtonElement
        Me.Profile_Grey_Small = New Telerik.WinControls.UI.RadButtonElement
        Me.Profile_BW_small = New Telerik.WinControls.UI.RadButtonElement
        Me.RadRibbonBarChunk15 = New Telerik.WinControls.UI.RadRibbonBarGroup
        Me.Profile_Color_Image = New Telerik.WinControls.UI.RadButtonElement
        Me.RadRibbonBarChunk17 = New Telerik.WinControls.UI.RadRibbonBarGroup
        Me.RTB_Autocrop = New Telerik.WinControls.UI.RadToggleButtonElement
        Me.RadRibbonBarCommandTab4 = New Telerik.WinControls.UI.RibbonTab
        Me.RadRibbonBarChunk10 = New Telerik.WinControls.UI.RadRibbonBarGroup
        Me.RB_GotToArchiveFolder = New Telerik.WinControls.UI.RadButtonElement
        Me.RB_SetArchiveFolder = New Telerik.WinControls.UI.RadButtonElement
        Me.RadRibbonBarChunk3 = New Telerik.WinControls.UI.RadRibbonBarGroup
        Me.RB_HardwareWizard = New Telerik.WinControls.UI.RadButtonElement
        Me.RB_SoftwareSettings = New Telerik.WinControls.UI.RadButtonElement
        Me.RTB_Kompaktmodus = New Telerik.WinControls.UI.RadToggleButtonElement
        Me.RadRibbonBarChunk14 = New Telerik.WinControls.UI.RadRibbonBarGroup
        Me.RB_About = New Telerik.WinControls.UI.RadButtonElement
        Me.RadMenuItem1 = New Telerik.WinControls.UI.RadMenuItem
        Me.RadMenuItem2 = New Telerik.WinControls.UI.RadMenuItem
        Me.RadMenuItem4 = New Telerik.WinControls.UI.RadMenuItem
        Me.RadMenuSeparatorItem1 = New Telerik.WinControls.UI.RadMenuSeparatorItem
        Me.RadMenuItem3 = New Telerik.WinControls.UI.RadMenuItem
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer
        Me.VelmeVia1 = New VelmeVia.VelmeVia
        Me.CamControl1 = New sceye_menucam2.CamControl
        Me.Panel3.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.RibbonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabItem1
        '
        Me.TabItem1.Class = "TabItem"
        Me.TabItem1.ContentPanel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TabItem1.ContentPanel.CausesValidation = True
        Me.TabItem1.ContentPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabItem1.ContentPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TabItem1.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.TabItem1.ContentPanel.Size = New System.Drawing.Size(200, 100)
        Me.TabItem1.IsSelected = True
        Me.TabItem1.Name = "TabItem1"
        Me.TabItem1.Text = "Start"
        Me.TabItem1.ToolTipText = Nothing
        '
        'RadRibbonBarChunk1
        '
        Me.RadRibbonBarChunk1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RB_SaveProfile})
        Me.RadRibbonBarChunk1.Name = "RadRibbonBarChunk1"
        Me.RadRibbonBarChunk1.Text = "Misc."
        Me.RadRibbonBarChunk1.ToolTipText = Nothing
        '
        'RB_SaveProfile
        '
        Me.RB_SaveProfile.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren
        Me.RB_SaveProfile.CanFocus = True
        Me.RB_SaveProfile.Class = "RibbonBarButtonElement"
        Me.RB_SaveProfile.Image = CType(resources.GetObject("RB_SaveProfile.Image"), System.Drawing.Image)
        Me.RB_SaveProfile.Margin = New System.Windows.Forms.Padding(2, 16, 2, 0)
        Me.RB_SaveProfile.Name = "RB_SaveProfile"
        Me.RB_SaveProfile.Text = "Save as profile"
        Me.RB_SaveProfile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.RB_SaveProfile.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.RB_SaveProfile.ToolTipText = "save current settings as new profile"
        '
        'TabItem3
        '
        Me.TabItem3.CanFocus = True
        Me.TabItem3.Class = "TabItem"
        Me.TabItem3.ContentPanel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TabItem3.ContentPanel.CausesValidation = True
        Me.TabItem3.ContentPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabItem3.ContentPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TabItem3.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.TabItem3.ContentPanel.Size = New System.Drawing.Size(200, 100)
        Me.TabItem3.Name = "TabItem3"
        Me.TabItem3.Text = "Profiles"
        Me.TabItem3.ToolTipText = Nothing
        '
        'TabItem4
        '
        Me.TabItem4.CanFocus = True
        Me.TabItem4.Class = "TabItem"
        Me.TabItem4.ContentPanel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TabItem4.ContentPanel.CausesValidation = True
        Me.TabItem4.ContentPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabItem4.ContentPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TabItem4.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.TabItem4.ContentPanel.Size = New System.Drawing.Size(200, 100)
        Me.TabItem4.Name = "TabItem4"
        Me.TabItem4.Text = "Options"
        Me.TabItem4.ToolTipText = Nothing
        '
        'TabItem2
        '
        Me.TabItem2.CanFocus = True
        Me.TabItem2.Class = "TabItem"
        Me.TabItem2.ContentPanel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TabItem2.ContentPanel.CausesValidation = True
        Me.TabItem2.ContentPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabItem2.ContentPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TabItem2.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.TabItem2.ContentPanel.Size = New System.Drawing.Size(200, 100)
        Me.TabItem2.Name = "TabItem2"
        Me.TabItem2.Text = "Scan-Settings"
        Me.TabItem2.ToolTipText = Nothing
        '
        'Panel3
        '
        Me.Panel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel3.Controls.Add(Me.TableLayoutPanel2)
        Me.Panel3.Controls.Add(Me.FolderThumbs)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(338, 270)
        Me.Panel3.TabIndex = 3
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 59.1716!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.8284!))
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(338, 270)
        Me.TableLayoutPanel2.TabIndex = 4
        '
        'FolderThumbs
        '
        Me.FolderThumbs.BackColor = System.Drawing.SystemColors.Window
        Me.FolderThumbs.DragSelectionColor = System.Drawing.Color.Red
        Me.FolderThumbs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FolderThumbs.HighlightBackgroundColor = System.Drawing.SystemColors.Highlight
        Me.FolderThumbs.HighlightTextColor = System.Drawing.SystemColors.HighlightText
        Me.FolderThumbs.LoadErrorMessage = ""
        Me.FolderThumbs.Location = New System.Drawing.Point(94, 144)
        Me.FolderThumbs.Margins = New Atalasoft.Imaging.WinControls.Margin(4, 4, 4, 4)
        Me.FolderThumbs.Name = "FolderThumbs"
        Me.FolderThumbs.SelectionRectangleBackColor = System.Drawing.Color.Transparent
        Me.FolderThumbs.SelectionRectangleDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.FolderThumbs.SelectionRectangleLineColor = System.Drawing.Color.Black
        Me.FolderThumbs.Size = New System.Drawing.Size(134, 267)
        Me.FolderThumbs.TabIndex = 0
        Me.FolderThumbs.Text = "ThumbnailView2"
        Me.FolderThumbs.ThumbnailBackground = Nothing
        Me.FolderThumbs.ThumbnailOffset = New Point(0, 0)
        Me.FolderThumbs.ThumbnailSize = New Size(100, 100)
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.FolderView1)
        Me.SplitContainer2.Panel1MinSize = 100
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.FileView1)
        Me.SplitContainer2.Panel2MinSize = 100
        Me.SplitContainer2.Size = New System.Drawing.Size(338, 531)
        Me.SplitContainer2.SplitterDistance = 274
        Me.SplitContainer2.TabIndex = 3
        '
        'FolderView1
        '
        Me.FolderView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FolderView1.FileView = Me.FileView1
        Me.FolderView1.Location = New System.Drawing.Point(0, 0)
        Me.FolderView1.Name = "FolderView1"
        Me.FolderView1.Size = New System.Drawing.Size(338, 274)
        Me.FolderView1.TabIndex = 0
        Me.FolderView1.Text = "FolderView1"
        '
        'FileView1
        '
        Me.FileView1.AllowFileExecution = False
        Me.FileView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileView1.Location = New System.Drawing.Point(0, 0)
        Me.FileView1.Name = "FileView1"
        Me.FileView1.Size = New System.Drawing.Size(338, 253)
        Me.FileView1.TabIndex = 0
        Me.FileView1.Text = "FileView1"
        Me.FileView1.ViewStyle = LogicNP.FileViewControl.ViewStyles.Large_Icons
        '
        'PrintDialog1
        '
        Me.PrintDialog1.AllowSelection = True
        Me.PrintDialog1.UseEXDialog = True
        '
        'ImagePrintDocument1
        '
        Me.ImagePrintDocument1.ScaleMode = Atalasoft.Imaging.WinControls.PrintScaleMode.StretchToFit
        '
        'FolderBrowserDialog1
        '
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'TabItem6
        '
        Me.TabItem6.CanFocus = True
        Me.TabItem6.Class = "TabItem"
        Me.TabItem6.ContentPanel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TabItem6.ContentPanel.CausesValidation = True
        Me.TabItem6.ContentPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabItem6.ContentPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TabItem6.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.TabItem6.ContentPanel.Size = New System.Drawing.Size(200, 100)
        Me.TabItem6.Name = "TabItem6"
        Me.TabItem6.Text = ""
        Me.TabItem6.ToolTipText = Nothing
        '
        'RadButtonElement14
        '
        Me.RadButtonElement14.CanFocus = True
        Me.RadButtonElement14.Class = "RibbonBarButtonElement"
        Me.RadButtonElement14.Name = "RadButtonElement14"
        Me.RadButtonElement14.Text = "RadButtonElement14"
        Me.RadButtonElement14.ToolTipText = Nothing
        '
        'RadOffice2007ScreenTipElement1
        '
        Me.RadOffice2007ScreenTipElement1.Description = "Override this property and provide custom screentip template description in Desig" & _
            "nTime."
        Me.RadOffice2007ScreenTipElement1.Name = "RadOffice2007ScreenTipElement1"
        Me.RadOffice2007ScreenTipElement1.TemplateType = Nothing
        Me.RadOffice2007ScreenTipElement1.TipSize = New System.Drawing.Size(210, 50)
        Me.RadOffice2007ScreenTipElement1.ToolTipText = Nothing
        '
        'RadThemeManager1
        '
        '
        'RibbonBar
        '
        Me.RibbonBar.AutoSize = True
        Me.RibbonBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.RibbonBar.CommandTabs.AddRange(New Telerik.WinControls.RadItem() {Me.RadRibbonBarCommandTab1, Me.RadRibbonBarCommandTab3, Me.RadRibbonBarCommandTab4})
        Me.RibbonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.RibbonBar.EnableKeyMap = True
        Me.RibbonBar.ExitButton.Text = "Exit"
        Me.RibbonBar.Location = New System.Drawing.Point(0, 0)
        Me.RibbonBar.Name = "RibbonBar"
        Me.RibbonBar.OptionsButton.Text = "Options"
        Me.RibbonBar.OptionsButton.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        Me.RibbonBar.QuickAccessToolBarHeight = 20
        Me.RibbonBar.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.FitToAvailableSize
        Me.RibbonBar.RootElement.ToolTipText = Nothing
        Me.RibbonBar.Size = New System.Drawing.Size(1016, 152)
        Me.RibbonBar.StartButtonImage = CType(resources.GetObject("RibbonBar.StartButtonImage"), System.Drawing.Image)
        Me.RibbonBar.StartMenuItems.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItem1, Me.RadMenuItem2, Me.RadMenuItem4, Me.RadMenuSeparatorItem1, Me.RadMenuItem3})
        Me.RibbonBar.StartMenuWidth = 150
        Me.RibbonBar.TabIndex = 1
        Me.RibbonBar.Text = "alriRio 5th"
        Me.RibbonBar.ThemeName = "sceye3rd"
        '
        'RadRibbonBarCommandTab1
        '
        Me.RadRibbonBarCommandTab1.Alignment = System.Drawing.ContentAlignment.BottomLeft
        Me.RadRibbonBarCommandTab1.ContentPanel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.RadRibbonBarCommandTab1.ContentPanel.CausesValidation = True
        Me.RadRibbonBarCommandTab1.ContentPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadRibbonBarCommandTab1.ContentPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadRibbonBarCommandTab1.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.RadRibbonBarCommandTab1.ContentPanel.Size = New System.Drawing.Size(200, 100)
        Me.RadRibbonBarCommandTab1.IsSelected = True
        Me.RadRibbonBarCommandTab1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RBChunk1, Me.RBChunk2, Me.RBChunk3, Me.RBChunk4, Me.RadRibbonBarChunk13})
        Me.RadRibbonBarCommandTab1.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.RadRibbonBarCommandTab1.Name = "RadRibbonBarCommandTab1"
        Me.RadRibbonBarCommandTab1.StretchHorizontally = False
        Me.RadRibbonBarCommandTab1.Text = "Start"
        '
        'RBChunk1
        '
        Me.RBChunk1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RB_Snapshot, Me.RTB_TimeScan, Me.RTB_AutoSnapshot})
        Me.RBChunk1.MinSize = New System.Drawing.Size(50, 80)
        Me.RBChunk1.Name = "RBChunk1"
        Me.RBChunk1.Text = "Capture"
        Me.RBChunk1.ToolTipText = Nothing
        '
        'RB_Snapshot
        '
        Me.RB_Snapshot.CanFocus = True
        Me.RB_Snapshot.Class = "RibbonBarButtonElement"
        Me.RB_Snapshot.Image = CType(resources.GetObject("RB_Snapshot.Image"), System.Drawing.Image)
        Me.RB_Snapshot.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_Snapshot.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RB_Snapshot.MinSize = New System.Drawing.Size(50, 0)
        Me.RB_Snapshot.Name = "RB_Snapshot"
        Me.RB_Snapshot.Text = "Scan"
        Me.RB_Snapshot.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RB_Snapshot.ToolTipText = Nothing
        '
        'RTB_TimeScan
        '
        Me.RTB_TimeScan.Image = CType(resources.GetObject("RTB_TimeScan.Image"), System.Drawing.Image)
        Me.RTB_TimeScan.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RTB_TimeScan.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RTB_TimeScan.Name = "RTB_TimeScan"
        Me.RTB_TimeScan.Text = "Time scan"
        Me.RTB_TimeScan.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'RTB_AutoSnapshot
        '
        Me.RTB_AutoSnapshot.CanFocus = True
        Me.RTB_AutoSnapshot.Class = "RibbonBarButtonElement"
        Me.RTB_AutoSnapshot.Image = CType(resources.GetObject("RTB_AutoSnapshot.Image"), System.Drawing.Image)
        Me.RTB_AutoSnapshot.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RTB_AutoSnapshot.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RTB_AutoSnapshot.Name = "RTB_AutoSnapshot"
        Me.RTB_AutoSnapshot.Text = "Autoscan"
        Me.RTB_AutoSnapshot.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RTB_AutoSnapshot.ToolTipText = Nothing
        '
        'RBChunk2
        '
        Me.RBChunk2.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RB_Save, Me.RadRibbonBarButtonGroup3})
        Me.RBChunk2.MinSize = New System.Drawing.Size(50, 80)
        Me.RBChunk2.Name = "RBChunk2"
        Me.RBChunk2.Text = "Document"
        Me.RBChunk2.ToolTipText = Nothing
        '
        'RB_Save
        '
        Me.RB_Save.CanFocus = True
        Me.RB_Save.Class = "RibbonBarButtonElement"
        Me.RB_Save.Image = CType(resources.GetObject("RB_Save.Image"), System.Drawing.Image)
        Me.RB_Save.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_Save.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RB_Save.MinSize = New System.Drawing.Size(50, 0)
        Me.RB_Save.Name = "RB_Save"
        Me.RB_Save.Text = "Save"
        Me.RB_Save.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RB_Save.ToolTipText = Nothing
        '
        'RadRibbonBarButtonGroup3
        '
        Me.RadRibbonBarButtonGroup3.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RB_Saveas, Me.RB_Autosave, Me.RB_CloseDoc})
        Me.RadRibbonBarButtonGroup3.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RadRibbonBarButtonGroup3.Name = "RadRibbonBarButtonGroup3"
        Me.RadRibbonBarButtonGroup3.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.RadRibbonBarButtonGroup3.Text = "RadRibbonBarButtonGroup3"
        Me.RadRibbonBarButtonGroup3.ToolTipText = Nothing
        '
        'RB_Saveas
        '
        Me.RB_Saveas.CanFocus = True
        Me.RB_Saveas.Class = "ButtonElement"
        Me.RB_Saveas.Image = CType(resources.GetObject("RB_Saveas.Image"), System.Drawing.Image)
        Me.RB_Saveas.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.RB_Saveas.Name = "RB_Saveas"
        Me.RB_Saveas.ShowBorder = False
        Me.RB_Saveas.Text = "Save as..."
        Me.RB_Saveas.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.RB_Saveas.ToolTipText = Nothing
        '
        'RB_Autosave
        '
        Me.RB_Autosave.CanFocus = True
        Me.RB_Autosave.Class = "ButtonElement"
        Me.RB_Autosave.Image = CType(resources.GetObject("RB_Autosave.Image"), System.Drawing.Image)
        Me.RB_Autosave.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.RB_Autosave.Name = "RB_Autosave"
        Me.RB_Autosave.ShowBorder = False
        Me.RB_Autosave.Text = "Autosave"
        Me.RB_Autosave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.RB_Autosave.ToolTipText = Nothing
        '
        'RB_CloseDoc
        '
        Me.RB_CloseDoc.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.Auto
        Me.RB_CloseDoc.CanFocus = True
        Me.RB_CloseDoc.Class = "ButtonElement"
        Me.RB_CloseDoc.FitToSizeMode = Telerik.WinControls.RadFitToSizeMode.FitToParentContent
        Me.RB_CloseDoc.Image = CType(resources.GetObject("RB_CloseDoc.Image"), System.Drawing.Image)
        Me.RB_CloseDoc.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.RB_CloseDoc.Name = "RB_CloseDoc"
        Me.RB_CloseDoc.ShowBorder = False
        Me.RB_CloseDoc.Text = "Close"
        Me.RB_CloseDoc.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.RB_CloseDoc.ToolTipText = Nothing
        '
        'RBChunk3
        '
        Me.RBChunk3.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RB_PDFPlus, Me.RB_PDF, Me.RB_JPG, Me.RB_Email, Me.RB_Print})
        Me.RBChunk3.MinSize = New System.Drawing.Size(50, 80)
        Me.RBChunk3.Name = "RBChunk3"
        Me.RBChunk3.Text = "Export"
        Me.RBChunk3.ToolTipText = Nothing
        '
        'RB_PDFPlus
        '
        Me.RB_PDFPlus.Class = "RibbonBarButtonElement"
        Me.RB_PDFPlus.Image = CType(resources.GetObject("RB_PDFPlus.Image"), System.Drawing.Image)
        Me.RB_PDFPlus.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_PDFPlus.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RB_PDFPlus.Name = "RB_PDFPlus"
        Me.RB_PDFPlus.Text = "PDFPlus"
        Me.RB_PDFPlus.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'RB_PDF
        '
        Me.RB_PDF.CanFocus = True
        Me.RB_PDF.Class = "RibbonBarButtonElement"
        Me.RB_PDF.Image = CType(resources.GetObject("RB_PDF.Image"), System.Drawing.Image)
        Me.RB_PDF.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_PDF.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RB_PDF.MinSize = New System.Drawing.Size(50, 0)
        Me.RB_PDF.Name = "RB_PDF"
        Me.RB_PDF.Text = "PDF"
        Me.RB_PDF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RB_PDF.ToolTipText = Nothing
        '
        'RB_JPG
        '
        Me.RB_JPG.CanFocus = True
        Me.RB_JPG.Class = "RibbonBarButtonElement"
        Me.RB_JPG.Image = CType(resources.GetObject("RB_JPG.Image"), System.Drawing.Image)
        Me.RB_JPG.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_JPG.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RB_JPG.MinSize = New System.Drawing.Size(50, 0)
        Me.RB_JPG.Name = "RB_JPG"
        Me.RB_JPG.Text = "JPG"
        Me.RB_JPG.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RB_JPG.ToolTipText = Nothing
        '
        'RB_Email
        '
        Me.RB_Email.CanFocus = True
        Me.RB_Email.Class = "RibbonBarButtonElement"
        Me.RB_Email.Image = CType(resources.GetObject("RB_Email.Image"), System.Drawing.Image)
        Me.RB_Email.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_Email.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RB_Email.MinSize = New System.Drawing.Size(50, 0)
        Me.RB_Email.Name = "RB_Email"
        Me.RB_Email.Text = "Email"
        Me.RB_Email.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RB_Email.ToolTipText = Nothing
        '
        'RB_Print
        '
        Me.RB_Print.CanFocus = True
        Me.RB_Print.Class = "RibbonBarButtonElement"
        Me.RB_Print.Image = CType(resources.GetObject("RB_Print.Image"), System.Drawing.Image)
        Me.RB_Print.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_Print.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RB_Print.MinSize = New System.Drawing.Size(50, 0)
        Me.RB_Print.Name = "RB_Print"
        Me.RB_Print.Text = "Print"
        Me.RB_Print.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RB_Print.ToolTipText = Nothing
        '
        'RBChunk4
        '
        Me.RBChunk4.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RB_OpenViewer, Me.RadRibbonBarButtonGroup2})
        Me.RBChunk4.MinSize = New System.Drawing.Size(50, 80)
        Me.RBChunk4.Name = "RBChunk4"
        Me.RBChunk4.Text = "Images"
        Me.RBChunk4.ToolTipText = Nothing
        '
        'RB_OpenViewer
        '
        Me.RB_OpenViewer.CanFocus = True
        Me.RB_OpenViewer.Class = "RibbonBarButtonElement"
        Me.RB_OpenViewer.Image = CType(resources.GetObject("RB_OpenViewer.Image"), System.Drawing.Image)
        Me.RB_OpenViewer.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_OpenViewer.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RB_OpenViewer.MinSize = New System.Drawing.Size(50, 0)
        Me.RB_OpenViewer.Name = "RB_OpenViewer"
        Me.RB_OpenViewer.Text = "Show"
        Me.RB_OpenViewer.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RB_OpenViewer.ToolTipText = Nothing
        Me.RB_OpenViewer.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RadRibbonBarButtonGroup2
        '
        Me.RadRibbonBarButtonGroup2.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RB_Cut, Me.RB_Copy, Me.RB_Paste})
        Me.RadRibbonBarButtonGroup2.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RadRibbonBarButtonGroup2.Name = "RadRibbonBarButtonGroup2"
        Me.RadRibbonBarButtonGroup2.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.RadRibbonBarButtonGroup2.Text = "RadRibbonBarButtonGroup2"
        Me.RadRibbonBarButtonGroup2.ToolTipText = Nothing
        '
        'RB_Cut
        '
        Me.RB_Cut.CanFocus = True
        Me.RB_Cut.Class = "ButtonElement"
        Me.RB_Cut.Image = CType(resources.GetObject("RB_Cut.Image"), System.Drawing.Image)
        Me.RB_Cut.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.RB_Cut.Name = "RB_Cut"
        Me.RB_Cut.ShowBorder = False
        Me.RB_Cut.Text = "Cut"
        Me.RB_Cut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.RB_Cut.ToolTipText = Nothing
        '
        'RB_Copy
        '
        Me.RB_Copy.CanFocus = True
        Me.RB_Copy.Class = "ButtonElement"
        Me.RB_Copy.Image = CType(resources.GetObject("RB_Copy.Image"), System.Drawing.Image)
        Me.RB_Copy.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.RB_Copy.Name = "RB_Copy"
        Me.RB_Copy.ShowBorder = False
        Me.RB_Copy.Text = "Copy"
        Me.RB_Copy.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.RB_Copy.ToolTipText = Nothing
        '
        'RB_Paste
        '
        Me.RB_Paste.CanFocus = True
        Me.RB_Paste.Class = "ButtonElement"
        Me.RB_Paste.Image = CType(resources.GetObject("RB_Paste.Image"), System.Drawing.Image)
        Me.RB_Paste.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.RB_Paste.Name = "RB_Paste"
        Me.RB_Paste.ShowBorder = False
        Me.RB_Paste.Text = "Paste"
        Me.RB_Paste.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.RB_Paste.ToolTipText = Nothing
        '
        'RadRibbonBarChunk13
        '
        Me.RadRibbonBarChunk13.Alignment = System.Drawing.ContentAlignment.TopCenter
        Me.RadRibbonBarChunk13.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadButtonElement1, Me.RB_Tutorial})
        Me.RadRibbonBarChunk13.Name = "RadRibbonBarChunk13"
        Me.RadRibbonBarChunk13.Text = "Hilfe"
        Me.RadRibbonBarChunk13.ToolTipText = Nothing
        '
        'RadButtonElement1
        '
        Me.RadButtonElement1.Alignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadButtonElement1.CanFocus = True
        Me.RadButtonElement1.Class = "RibbonBarButtonElement"
        Me.RadButtonElement1.Image = My.Resources.Resources.help_32x32
        Me.RadButtonElement1.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadButtonElement1.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RadButtonElement1.MinSize = New System.Drawing.Size(50, 0)
        Me.RadButtonElement1.Name = "RadButtonElement1"
        Me.RadButtonElement1.Text = "Hilfe"
        Me.RadButtonElement1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RadButtonElement1.ToolTipText = Nothing
        '
        'RB_Tutorial
        '
        Me.RB_Tutorial.Class = "RibbonBarButtonElement"
        Me.RB_Tutorial.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_Tutorial.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RB_Tutorial.Name = "RB_Tutorial"
        Me.RB_Tutorial.Text = "Tutorial"
        Me.RB_Tutorial.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RB_Tutorial.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RadRibbonBarCommandTab3
        '
        Me.RadRibbonBarCommandTab3.Alignment = System.Drawing.ContentAlignment.BottomLeft
        Me.RadRibbonBarCommandTab3.ContentPanel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.RadRibbonBarCommandTab3.ContentPanel.CausesValidation = True
        Me.RadRibbonBarCommandTab3.ContentPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadRibbonBarCommandTab3.ContentPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadRibbonBarCommandTab3.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.RadRibbonBarCommandTab3.ContentPanel.Size = New System.Drawing.Size(200, 100)
        Me.RadRibbonBarCommandTab3.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadRibbonBarChunk8, Me.RadRibbonBarChunk9, Me.RadRibbonBarChunk11, Me.RadRibbonBarChunk15, Me.RadRibbonBarChunk17})
        Me.RadRibbonBarCommandTab3.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.RadRibbonBarCommandTab3.Name = "RadRibbonBarCommandTab3"
        Me.RadRibbonBarCommandTab3.StretchHorizontally = False
        Me.RadRibbonBarCommandTab3.Text = "Profiles"
        '
        'RadRibbonBarChunk8
        '
        Me.RadRibbonBarChunk8.Items.AddRange(New Telerik.WinControls.RadItem() {Me.Profile_Color_normal, Me.Profile_Grey_Normal, Me.Profile_BW_normal})
        Me.RadRibbonBarChunk8.MinSize = New System.Drawing.Size(200, 80)
        Me.RadRibbonBarChunk8.Name = "RadRibbonBarChunk8"
        Me.RadRibbonBarChunk8.Text = "Standard Profiles"
        Me.RadRibbonBarChunk8.ToolTipText = Nothing
        '
        'Profile_Color_normal
        '
        Me.Profile_Color_normal.CanFocus = True
        Me.Profile_Color_normal.Class = "RibbonBarButtonElement"
        Me.Profile_Color_normal.Image = CType(resources.GetObject("Profile_Color_normal.Image"), System.Drawing.Image)
        Me.Profile_Color_normal.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.Profile_Color_normal.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.Profile_Color_normal.MinSize = New System.Drawing.Size(80, 0)
        Me.Profile_Color_normal.Name = "Profile_Color_normal"
        Me.Profile_Color_normal.Text = "Farbe"
        Me.Profile_Color_normal.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Profile_Color_normal.ToolTipText = Nothing
        '
        'Profile_Grey_Normal
        '
        Me.Profile_Grey_Normal.CanFocus = True
        Me.Profile_Grey_Normal.Class = "RibbonBarButtonElement"
        Me.Profile_Grey_Normal.Image = CType(resources.GetObject("Profile_Grey_Normal.Image"), System.Drawing.Image)
        Me.Profile_Grey_Normal.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.Profile_Grey_Normal.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.Profile_Grey_Normal.MinSize = New System.Drawing.Size(80, 0)
        Me.Profile_Grey_Normal.Name = "Profile_Grey_Normal"
        Me.Profile_Grey_Normal.Text = "Graustufen"
        Me.Profile_Grey_Normal.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Profile_Grey_Normal.ToolTipText = Nothing
        '
        'Profile_BW_normal
        '
        Me.Profile_BW_normal.CanFocus = True
        Me.Profile_BW_normal.Class = "RibbonBarButtonElement"
        Me.Profile_BW_normal.Image = CType(resources.GetObject("Profile_BW_normal.Image"), System.Drawing.Image)
        Me.Profile_BW_normal.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.Profile_BW_normal.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.Profile_BW_normal.MinSize = New System.Drawing.Size(80, 0)
        Me.Profile_BW_normal.Name = "Profile_BW_normal"
        Me.Profile_BW_normal.Text = "schwarz-weiß"
        Me.Profile_BW_normal.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Profile_BW_normal.ToolTipText = Nothing
        '
        'RadRibbonBarChunk9
        '
        Me.RadRibbonBarChunk9.AutoSize = False
        Me.RadRibbonBarChunk9.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren
        Me.RadRibbonBarChunk9.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadGalleryElement1})
        Me.RadRibbonBarChunk9.MinSize = New System.Drawing.Size(100, 77)
        Me.RadRibbonBarChunk9.Name = "RadRibbonBarChunk9"
        Me.RadRibbonBarChunk9.Text = "User Profiles"
        Me.RadRibbonBarChunk9.ToolTipText = Nothing
        '
        'RadGalleryElement1
        '
        Me.RadGalleryElement1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadGalleryItem1, Me.RadGalleryItem2, Me.RadGalleryItem3, Me.RadGalleryItem4, Me.RadGalleryItem5, Me.RadGalleryItem6, Me.RadGalleryItem7, Me.RadGalleryItem8, Me.RadGalleryItem9, Me.RadGalleryItem10, Me.RadGalleryItem11, Me.RadGalleryItem12, Me.RadGalleryItem13, Me.RadGalleryItem14, Me.RadGalleryItem15, Me.RadGalleryItem16, Me.RadGalleryItem17, Me.RadGalleryItem18, Me.RadGalleryItem19, Me.RadGalleryItem20})
        Me.RadGalleryElement1.MaxColumns = 1
        Me.RadGalleryElement1.MaxRows = 20
        Me.RadGalleryElement1.MaxSize = New System.Drawing.Size(131, 60)
        Me.RadGalleryElement1.MinSize = New System.Drawing.Size(131, 60)
        Me.RadGalleryElement1.Name = "RadGalleryElement1"
        Me.RadGalleryElement1.Padding = New System.Windows.Forms.Padding(2, 2, 0, 0)
        Me.RadGalleryElement1.Text = "RadGalleryElement1"
        Me.RadGalleryElement1.ToolTipText = Nothing
        '
        'RadGalleryItem1
        '
        Me.RadGalleryItem1.DescriptionText = ""
        Me.RadGalleryItem1.Name = "RadGalleryItem1"
        Me.RadGalleryItem1.StretchHorizontally = False
        Me.RadGalleryItem1.StretchVertically = False
        Me.RadGalleryItem1.Text = "RadGalleryItem1"
        Me.RadGalleryItem1.ToolTipText = Nothing
        Me.RadGalleryItem1.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadGalleryItem2
        '
        Me.RadGalleryItem2.DescriptionText = ""
        Me.RadGalleryItem2.Name = "RadGalleryItem2"
        Me.RadGalleryItem2.StretchHorizontally = False
        Me.RadGalleryItem2.StretchVertically = False
        Me.RadGalleryItem2.Text = "RadGalleryItem2"
        Me.RadGalleryItem2.ToolTipText = Nothing
        Me.RadGalleryItem2.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadGalleryItem3
        '
        Me.RadGalleryItem3.DescriptionText = ""
        Me.RadGalleryItem3.Name = "RadGalleryItem3"
        Me.RadGalleryItem3.StretchHorizontally = False
        Me.RadGalleryItem3.StretchVertically = False
        Me.RadGalleryItem3.Text = "RadGalleryItem3"
        Me.RadGalleryItem3.ToolTipText = Nothing
        Me.RadGalleryItem3.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadGalleryItem4
        '
        Me.RadGalleryItem4.DescriptionText = ""
        Me.RadGalleryItem4.Name = "RadGalleryItem4"
        Me.RadGalleryItem4.StretchHorizontally = False
        Me.RadGalleryItem4.StretchVertically = False
        Me.RadGalleryItem4.Text = "RadGalleryItem4"
        Me.RadGalleryItem4.ToolTipText = Nothing
        Me.RadGalleryItem4.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadGalleryItem5
        '
        Me.RadGalleryItem5.DescriptionText = ""
        Me.RadGalleryItem5.Name = "RadGalleryItem5"
        Me.RadGalleryItem5.StretchHorizontally = False
        Me.RadGalleryItem5.StretchVertically = False
        Me.RadGalleryItem5.Text = "RadGalleryItem5"
        Me.RadGalleryItem5.ToolTipText = Nothing
        Me.RadGalleryItem5.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadGalleryItem6
        '
        Me.RadGalleryItem6.DescriptionText = ""
        Me.RadGalleryItem6.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.RadGalleryItem6.Name = "RadGalleryItem6"
        Me.RadGalleryItem6.StretchHorizontally = False
        Me.RadGalleryItem6.StretchVertically = False
        Me.RadGalleryItem6.Text = "RadGalleryItem6"
        Me.RadGalleryItem6.ToolTipText = Nothing
        Me.RadGalleryItem6.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadGalleryItem7
        '
        Me.RadGalleryItem7.DescriptionText = ""
        Me.RadGalleryItem7.Name = "RadGalleryItem7"
        Me.RadGalleryItem7.StretchHorizontally = False
        Me.RadGalleryItem7.StretchVertically = False
        Me.RadGalleryItem7.Text = "RadGalleryItem7"
        Me.RadGalleryItem7.ToolTipText = Nothing
        Me.RadGalleryItem7.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadGalleryItem8
        '
        Me.RadGalleryItem8.DescriptionText = ""
        Me.RadGalleryItem8.Name = "RadGalleryItem8"
        Me.RadGalleryItem8.StretchHorizontally = False
        Me.RadGalleryItem8.StretchVertically = False
        Me.RadGalleryItem8.Text = "RadGalleryItem8"
        Me.RadGalleryItem8.ToolTipText = Nothing
        Me.RadGalleryItem8.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadGalleryItem9
        '
        Me.RadGalleryItem9.DescriptionText = ""
        Me.RadGalleryItem9.Name = "RadGalleryItem9"
        Me.RadGalleryItem9.StretchHorizontally = False
        Me.RadGalleryItem9.StretchVertically = False
        Me.RadGalleryItem9.Text = "RadGalleryItem9"
        Me.RadGalleryItem9.ToolTipText = Nothing
        Me.RadGalleryItem9.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadGalleryItem10
        '
        Me.RadGalleryItem10.DescriptionText = ""
        Me.RadGalleryItem10.Name = "RadGalleryItem10"
        Me.RadGalleryItem10.StretchHorizontally = False
        Me.RadGalleryItem10.StretchVertically = False
        Me.RadGalleryItem10.Text = "RadGalleryItem10"
        Me.RadGalleryItem10.ToolTipText = Nothing
        Me.RadGalleryItem10.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadGalleryItem11
        '
        Me.RadGalleryItem11.DescriptionText = ""
        Me.RadGalleryItem11.Name = "RadGalleryItem11"
        Me.RadGalleryItem11.StretchHorizontally = False
        Me.RadGalleryItem11.StretchVertically = False
        Me.RadGalleryItem11.Text = "RadGalleryItem11"
        Me.RadGalleryItem11.ToolTipText = Nothing
        Me.RadGalleryItem11.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadGalleryItem12
        '
        Me.RadGalleryItem12.DescriptionText = ""
        Me.RadGalleryItem12.Name = "RadGalleryItem12"
        Me.RadGalleryItem12.StretchHorizontally = False
        Me.RadGalleryItem12.StretchVertically = False
        Me.RadGalleryItem12.Text = "RadGalleryItem12"
        Me.RadGalleryItem12.ToolTipText = Nothing
        Me.RadGalleryItem12.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadGalleryItem13
        '
        Me.RadGalleryItem13.DescriptionText = ""
        Me.RadGalleryItem13.Name = "RadGalleryItem13"
        Me.RadGalleryItem13.StretchHorizontally = False
        Me.RadGalleryItem13.StretchVertically = False
        Me.RadGalleryItem13.Text = "RadGalleryItem13"
        Me.RadGalleryItem13.ToolTipText = Nothing
        Me.RadGalleryItem13.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadGalleryItem14
        '
        Me.RadGalleryItem14.DescriptionText = ""
        Me.RadGalleryItem14.Name = "RadGalleryItem14"
        Me.RadGalleryItem14.StretchHorizontally = False
        Me.RadGalleryItem14.StretchVertically = False
        Me.RadGalleryItem14.Text = "RadGalleryItem14"
        Me.RadGalleryItem14.ToolTipText = Nothing
        Me.RadGalleryItem14.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadGalleryItem15
        '
        Me.RadGalleryItem15.DescriptionText = ""
        Me.RadGalleryItem15.Name = "RadGalleryItem15"
        Me.RadGalleryItem15.StretchHorizontally = False
        Me.RadGalleryItem15.StretchVertically = False
        Me.RadGalleryItem15.Text = "RadGalleryItem15"
        Me.RadGalleryItem15.ToolTipText = Nothing
        Me.RadGalleryItem15.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadGalleryItem16
        '
        Me.RadGalleryItem16.DescriptionText = ""
        Me.RadGalleryItem16.Name = "RadGalleryItem16"
        Me.RadGalleryItem16.StretchHorizontally = False
        Me.RadGalleryItem16.StretchVertically = False
        Me.RadGalleryItem16.Text = "RadGalleryItem16"
        Me.RadGalleryItem16.ToolTipText = Nothing
        Me.RadGalleryItem16.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadGalleryItem17
        '
        Me.RadGalleryItem17.DescriptionText = ""
        Me.RadGalleryItem17.Name = "RadGalleryItem17"
        Me.RadGalleryItem17.StretchHorizontally = False
        Me.RadGalleryItem17.StretchVertically = False
        Me.RadGalleryItem17.Text = "RadGalleryItem17"
        Me.RadGalleryItem17.ToolTipText = Nothing
        Me.RadGalleryItem17.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadGalleryItem18
        '
        Me.RadGalleryItem18.DescriptionText = ""
        Me.RadGalleryItem18.Name = "RadGalleryItem18"
        Me.RadGalleryItem18.StretchHorizontally = False
        Me.RadGalleryItem18.StretchVertically = False
        Me.RadGalleryItem18.Text = "RadGalleryItem18"
        Me.RadGalleryItem18.ToolTipText = Nothing
        Me.RadGalleryItem18.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadGalleryItem19
        '
        Me.RadGalleryItem19.DescriptionText = ""
        Me.RadGalleryItem19.Name = "RadGalleryItem19"
        Me.RadGalleryItem19.StretchHorizontally = False
        Me.RadGalleryItem19.StretchVertically = False
        Me.RadGalleryItem19.Text = "RadGalleryItem19"
        Me.RadGalleryItem19.ToolTipText = Nothing
        Me.RadGalleryItem19.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadGalleryItem20
        '
        Me.RadGalleryItem20.DescriptionText = ""
        Me.RadGalleryItem20.Name = "RadGalleryItem20"
        Me.RadGalleryItem20.StretchHorizontally = False
        Me.RadGalleryItem20.StretchVertically = False
        Me.RadGalleryItem20.Text = "RadGalleryItem20"
        Me.RadGalleryItem20.ToolTipText = Nothing
        Me.RadGalleryItem20.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadRibbonBarChunk11
        '
        Me.RadRibbonBarChunk11.Items.AddRange(New Telerik.WinControls.RadItem() {Me.Profile_Color_small, Me.Profile_Grey_Small, Me.Profile_BW_small})
        Me.RadRibbonBarChunk11.MinSize = New System.Drawing.Size(250, 80)
        Me.RadRibbonBarChunk11.Name = "RadRibbonBarChunk11"
        Me.RadRibbonBarChunk11.Text = "small files"
        Me.RadRibbonBarChunk11.ToolTipText = Nothing
        '
        'Profile_Color_small
        '
        Me.Profile_Color_small.CanFocus = True
        Me.Profile_Color_small.Class = "RibbonBarButtonElement"
        Me.Profile_Color_small.Image = CType(resources.GetObject("Profile_Color_small.Image"), System.Drawing.Image)
        Me.Profile_Color_small.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.Profile_Color_small.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.Profile_Color_small.MinSize = New System.Drawing.Size(80, 0)
        Me.Profile_Color_small.Name = "Profile_Color_small"
        Me.Profile_Color_small.Text = "Farbe"
        Me.Profile_Color_small.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Profile_Color_small.ToolTipText = Nothing
        '
        'Profile_Grey_Small
        '
        Me.Profile_Grey_Small.CanFocus = True
        Me.Profile_Grey_Small.Class = "RibbonBarButtonElement"
        Me.Profile_Grey_Small.Image = CType(resources.GetObject("Profile_Grey_Small.Image"), System.Drawing.Image)
        Me.Profile_Grey_Small.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.Profile_Grey_Small.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.Profile_Grey_Small.MinSize = New System.Drawing.Size(80, 0)
        Me.Profile_Grey_Small.Name = "Profile_Grey_Small"
        Me.Profile_Grey_Small.Text = "Graustufen"
        Me.Profile_Grey_Small.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Profile_Grey_Small.ToolTipText = Nothing
        '
        'Profile_BW_small
        '
        Me.Profile_BW_small.CanFocus = True
        Me.Profile_BW_small.Class = "RibbonBarButtonElement"
        Me.Profile_BW_small.Image = CType(resources.GetObject("Profile_BW_small.Image"), System.Drawing.Image)
        Me.Profile_BW_small.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.Profile_BW_small.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.Profile_BW_small.MinSize = New System.Drawing.Size(87, 0)
        Me.Profile_BW_small.Name = "Profile_BW_small"
        Me.Profile_BW_small.Text = "Schwarz-Weiß"
        Me.Profile_BW_small.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Profile_BW_small.ToolTipText = Nothing
        '
        'RadRibbonBarChunk15
        '
        Me.RadRibbonBarChunk15.Items.AddRange(New Telerik.WinControls.RadItem() {Me.Profile_Color_Image})
        Me.RadRibbonBarChunk15.MinSize = New System.Drawing.Size(70, 80)
        Me.RadRibbonBarChunk15.Name = "RadRibbonBarChunk15"
        Me.RadRibbonBarChunk15.Text = "image profile"
        Me.RadRibbonBarChunk15.ToolTipText = Nothing
        '
        'Profile_Color_Image
        '
        Me.Profile_Color_Image.CanFocus = True
        Me.Profile_Color_Image.Class = "RibbonBarButtonElement"
        Me.Profile_Color_Image.Image = CType(resources.GetObject("Profile_Color_Image.Image"), System.Drawing.Image)
        Me.Profile_Color_Image.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.Profile_Color_Image.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.Profile_Color_Image.MinSize = New System.Drawing.Size(80, 0)
        Me.Profile_Color_Image.Name = "Profile_Color_Image"
        Me.Profile_Color_Image.Text = "Farbe"
        Me.Profile_Color_Image.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Profile_Color_Image.ToolTipText = Nothing
        '
        'RadRibbonBarChunk17
        '
        Me.RadRibbonBarChunk17.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RTB_Autocrop})
        Me.RadRibbonBarChunk17.MinSize = New System.Drawing.Size(50, 80)
        Me.RadRibbonBarChunk17.Name = "RadRibbonBarChunk17"
        Me.RadRibbonBarChunk17.Text = "New chunk"
        Me.RadRibbonBarChunk17.ToolTipText = Nothing
        '
        'RTB_Autocrop
        '
        Me.RTB_Autocrop.CanFocus = True
        Me.RTB_Autocrop.Class = "RibbonBarButtonElement"
        Me.RTB_Autocrop.Image = CType(resources.GetObject("RTB_Autocrop.Image"), System.Drawing.Image)
        Me.RTB_Autocrop.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RTB_Autocrop.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RTB_Autocrop.Name = "RTB_Autocrop"
        Me.RTB_Autocrop.Text = "auto zuschnitt"
        Me.RTB_Autocrop.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.RTB_Autocrop.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RTB_Autocrop.ToolTipText = Nothing
        '
        'RadRibbonBarCommandTab4
        '
        Me.RadRibbonBarCommandTab4.Alignment = System.Drawing.ContentAlignment.BottomLeft
        Me.RadRibbonBarCommandTab4.ContentPanel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.RadRibbonBarCommandTab4.ContentPanel.CausesValidation = True
        Me.RadRibbonBarCommandTab4.ContentPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadRibbonBarCommandTab4.ContentPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadRibbonBarCommandTab4.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.RadRibbonBarCommandTab4.ContentPanel.Size = New System.Drawing.Size(200, 100)
        Me.RadRibbonBarCommandTab4.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadRibbonBarChunk10, Me.RadRibbonBarChunk3, Me.RadRibbonBarChunk14})
        Me.RadRibbonBarCommandTab4.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.RadRibbonBarCommandTab4.Name = "RadRibbonBarCommandTab4"
        Me.RadRibbonBarCommandTab4.StretchHorizontally = False
        Me.RadRibbonBarCommandTab4.Text = "Options"
        '
        'RadRibbonBarChunk10
        '
        Me.RadRibbonBarChunk10.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RB_GotToArchiveFolder, Me.RB_SetArchiveFolder})
        Me.RadRibbonBarChunk10.Name = "RadRibbonBarChunk10"
        Me.RadRibbonBarChunk10.Text = "View"
        Me.RadRibbonBarChunk10.ToolTipText = Nothing
        '
        'RB_GotToArchiveFolder
        '
        Me.RB_GotToArchiveFolder.CanFocus = True
        Me.RB_GotToArchiveFolder.Class = "ButtonElement"
        Me.RB_GotToArchiveFolder.Image = CType(resources.GetObject("RB_GotToArchiveFolder.Image"), System.Drawing.Image)
        Me.RB_GotToArchiveFolder.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_GotToArchiveFolder.Margin = New System.Windows.Forms.Padding(2, 6, 2, 2)
        Me.RB_GotToArchiveFolder.MinSize = New System.Drawing.Size(120, 0)
        Me.RB_GotToArchiveFolder.Name = "RB_GotToArchiveFolder"
        Me.RB_GotToArchiveFolder.Text = "go to archive folder"
        Me.RB_GotToArchiveFolder.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RB_GotToArchiveFolder.ToolTipText = Nothing
        '
        'RB_SetArchiveFolder
        '
        Me.RB_SetArchiveFolder.CanFocus = True
        Me.RB_SetArchiveFolder.Class = "ButtonElement"
        Me.RB_SetArchiveFolder.Image = CType(resources.GetObject("RB_SetArchiveFolder.Image"), System.Drawing.Image)
        Me.RB_SetArchiveFolder.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_SetArchiveFolder.Margin = New System.Windows.Forms.Padding(2, 6, 2, 2)
        Me.RB_SetArchiveFolder.MinSize = New System.Drawing.Size(120, 0)
        Me.RB_SetArchiveFolder.Name = "RB_SetArchiveFolder"
        Me.RB_SetArchiveFolder.Text = "set archive folder"
        Me.RB_SetArchiveFolder.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RB_SetArchiveFolder.ToolTipText = Nothing
        '
        'RadRibbonBarChunk3
        '
        Me.RadRibbonBarChunk3.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RB_HardwareWizard, Me.RB_SoftwareSettings, Me.RTB_Kompaktmodus})
        Me.RadRibbonBarChunk3.Name = "RadRibbonBarChunk3"
        Me.RadRibbonBarChunk3.Text = "Settings"
        Me.RadRibbonBarChunk3.ToolTipText = Nothing
        '
        'RB_HardwareWizard
        '
        Me.RB_HardwareWizard.AutoSize = False
        Me.RB_HardwareWizard.CanFocus = True
        Me.RB_HardwareWizard.Class = "RibbonBarButtonElement"
        Me.RB_HardwareWizard.Image = CType(resources.GetObject("RB_HardwareWizard.Image"), System.Drawing.Image)
        Me.RB_HardwareWizard.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_HardwareWizard.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RB_HardwareWizard.Name = "RB_HardwareWizard"
        Me.RB_HardwareWizard.Text = "Hardware"
        Me.RB_HardwareWizard.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RB_HardwareWizard.ToolTipText = Nothing
        '
        'RB_SoftwareSettings
        '
        Me.RB_SoftwareSettings.CanFocus = True
        Me.RB_SoftwareSettings.Class = "RibbonBarButtonElement"
        Me.RB_SoftwareSettings.Image = CType(resources.GetObject("RB_SoftwareSettings.Image"), System.Drawing.Image)
        Me.RB_SoftwareSettings.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_SoftwareSettings.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RB_SoftwareSettings.MinSize = New System.Drawing.Size(80, 0)
        Me.RB_SoftwareSettings.Name = "RB_SoftwareSettings"
        Me.RB_SoftwareSettings.Text = "Software"
        Me.RB_SoftwareSettings.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RB_SoftwareSettings.ToolTipText = Nothing
        '
        'RTB_Kompaktmodus
        '
        Me.RTB_Kompaktmodus.Image = My.Resources.Resources.confg_32x32
        Me.RTB_Kompaktmodus.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RTB_Kompaktmodus.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RTB_Kompaktmodus.Name = "RTB_Kompaktmodus"
        Me.RTB_Kompaktmodus.Text = "Kompaktmodus"
        Me.RTB_Kompaktmodus.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'RadRibbonBarChunk14
        '
        Me.RadRibbonBarChunk14.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RB_About})
        Me.RadRibbonBarChunk14.Name = "RadRibbonBarChunk14"
        Me.RadRibbonBarChunk14.Text = "Info"
        Me.RadRibbonBarChunk14.ToolTipText = Nothing
        Me.RadRibbonBarChunk14.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RB_About
        '
        Me.RB_About.CanFocus = True
        Me.RB_About.Class = "RibbonBarButtonElement"
        Me.RB_About.Image = CType(resources.GetObject("RB_About.Image"), System.Drawing.Image)
        Me.RB_About.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_About.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RB_About.MinSize = New System.Drawing.Size(80, 0)
        Me.RB_About.Name = "RB_About"
        Me.RB_About.Text = "About"
        Me.RB_About.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RB_About.ToolTipText = Nothing
        '
        'RadMenuItem1
        '
        Me.RadMenuItem1.Image = CType(resources.GetObject("RadMenuItem1.Image"), System.Drawing.Image)
        Me.RadMenuItem1.Name = "RadMenuItem1"
        Me.RadMenuItem1.ShowArrow = False
        Me.RadMenuItem1.Text = "website news"
        Me.RadMenuItem1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.RadMenuItem1.ToolTipText = Nothing
        '
        'RadMenuItem2
        '
        Me.RadMenuItem2.Image = CType(resources.GetObject("RadMenuItem2.Image"), System.Drawing.Image)
        Me.RadMenuItem2.Name = "RadMenuItem2"
        Me.RadMenuItem2.ShowArrow = False
        Me.RadMenuItem2.Text = "Software update"
        Me.RadMenuItem2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.RadMenuItem2.ToolTipText = Nothing
        '
        'RadMenuItem4
        '
        Me.RadMenuItem4.Image = CType(resources.GetObject("RadMenuItem4.Image"), System.Drawing.Image)
        Me.RadMenuItem4.Name = "RadMenuItem4"
        Me.RadMenuItem4.ShowArrow = False
        Me.RadMenuItem4.Text = "show Tip of the day"
        '
        'RadMenuSeparatorItem1
        '
        Me.RadMenuSeparatorItem1.Name = "RadMenuSeparatorItem1"
        Me.RadMenuSeparatorItem1.Text = "RadMenuSeparatorItem1"
        '
        'RadMenuItem3
        '
        Me.RadMenuItem3.Image = CType(resources.GetObject("RadMenuItem3.Image"), System.Drawing.Image)
        Me.RadMenuItem3.Name = "RadMenuItem3"
        Me.RadMenuItem3.ShowArrow = False
        Me.RadMenuItem3.Text = "Exit program"
        Me.RadMenuItem3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.RadMenuItem3.ToolTipText = Nothing
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 152)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer1.Size = New System.Drawing.Size(1016, 531)
        Me.SplitContainer1.SplitterDistance = 338
        Me.SplitContainer1.TabIndex = 7
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.VelmeVia1)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.CamControl1)
        Me.SplitContainer4.Size = New System.Drawing.Size(674, 531)
        Me.SplitContainer4.SplitterDistance = 224
        Me.SplitContainer4.TabIndex = 0
        '
        'VelmeVia1
        '
        Me.VelmeVia1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VelmeVia1.FileSaveCompression = VelmeVia.VelmeVia.SaveCompression.quality_normal
        Me.VelmeVia1.FileSaveFormat = VelmeVia.VelmeVia.SaveFormat.LZW
        Me.VelmeVia1.Location = New System.Drawing.Point(0, 0)
        Me.VelmeVia1.Name = "VelmeVia1"
        Me.VelmeVia1.ScanButtonEnabled = True
        Me.VelmeVia1.Size = New System.Drawing.Size(224, 531)
        Me.VelmeVia1.TabIndex = 0
        Me.VelmeVia1.Visible = False
        '
        'CamControl1
        '
        Me.CamControl1.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.CamControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CamControl1.Location = New System.Drawing.Point(0, 0)
        Me.CamControl1.Name = "CamControl1"
        Me.CamControl1.Size = New System.Drawing.Size(446, 531)
        Me.CamControl1.TabIndex = 0
        '
        'Form2
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1016, 683)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.RibbonBar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(800, 550)
        Me.Name = "Form2"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "alriRio 5th"
        Me.TopMost = True
        Me.Panel3.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.RibbonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        Me.SplitContainer4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the window: the ribbon docked top-left (tab Start: capture, file name, pages, TWAIN,
    ''' licence, help; tab Settings: options and time settings), the status strip at the bottom and,
    ''' between them, the camera view beside the thumbnails of the page buffer and of the pages.
    ''' The controls' texts come from the language file (InitLanguage).
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.RadRibbonBar1 = New Telerik.WinControls.UI.RadRibbonBar()
        Me.TabItem1 = New Telerik.WinControls.UI.TabItem()
        Me.TabItem2 = New Telerik.WinControls.UI.TabItem()
        Me.RadRibbonBarCommandTab1 = New Telerik.WinControls.UI.RibbonTab()
        Me.RadRibbonBarCommandTab2 = New Telerik.WinControls.UI.RibbonTab()
        Me.Group_Capture = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.RButton_Scan = New Telerik.WinControls.UI.RadButtonElement()
        Me.RadRibbonBarButtonGroup1 = New Telerik.WinControls.UI.RadRibbonBarButtonGroup()
        Me.RTButton_Autocapture = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.RTButton_MultiPageAssistent = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.RTButton_AutoExport = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.RCombo_AutoExportProfile = New Telerik.WinControls.UI.RadComboBoxElement()
        Me.RadComboBoxItem1 = New Telerik.WinControls.UI.RadComboBoxItem()
        Me.RadComboBoxItem2 = New Telerik.WinControls.UI.RadComboBoxItem()
        Me.RadComboBoxItem3 = New Telerik.WinControls.UI.RadComboBoxItem()
        Me.Group_Filename = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.RButton_Dateiname = New Telerik.WinControls.UI.RadButtonElement()
        Me.Group_DocStack = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.RButton_View = New Telerik.WinControls.UI.RadButtonElement()
        Me.RButton_MergePages = New Telerik.WinControls.UI.RadButtonElement()
        Me.RButton_DeletePages = New Telerik.WinControls.UI.RadButtonElement()
        Me.RButton_MoveFiles = New Telerik.WinControls.UI.RadButtonElement()
        Me.RButton_Email = New Telerik.WinControls.UI.RadButtonElement()
        Me.Group_Twain = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.RButton_Twain = New Telerik.WinControls.UI.RadButtonElement()
        Me.RTButton_InsertBarcodeSeparatorPage = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.Group_Licence = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.RButton_Licence = New Telerik.WinControls.UI.RadButtonElement()
        Me.Group_Help = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.RB_Help = New Telerik.WinControls.UI.RadButtonElement()
        Me.RadRibbonBarChunk5 = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.RTButton_Sound = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.RTButton_AlwaysA4 = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.RTButton_Preview = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.RTButton_UseLandatorViewer = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.Group_Settings_TimeSettings = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.RB_AdjustTimeSettings = New Telerik.WinControls.UI.RadButtonElement()
        Me.RadMenuItem1 = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadThemeManager1 = New Telerik.WinControls.RadThemeManager(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.CamControl1 = New sceye_menucam2.CamControl()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PageBufferThumb = New Atalasoft.Imaging.WinControls.ThumbnailView()
        Me.FileThumb = New Atalasoft.Imaging.WinControls.ThumbnailView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CtxMenu_MergePages = New System.Windows.Forms.ToolStripMenuItem()
        Me.CtxMenu_SplitPages = New System.Windows.Forms.ToolStripMenuItem()
        Me.CtxMenu_RenameFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CtxMenu_CloseBuffer = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Timer_Snapshot = New System.Windows.Forms.Timer(Me.components)
        Me.m_tmrNewObjDetected_PauseSymbol = New System.Windows.Forms.Timer(Me.components)
        Me.RadRibbonBar1.BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'RadRibbonBar1
        '
        Me.RadRibbonBar1.CommandTabs.AddRange(New Telerik.WinControls.RadItem() {Me.RadRibbonBarCommandTab1, Me.RadRibbonBarCommandTab2})
        Me.RadRibbonBar1.StartMenuItems.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItem1})
        Me.RadRibbonBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadRibbonBar1.Location = New System.Drawing.Point(0, 0)
        Me.RadRibbonBar1.Name = "RadRibbonBar1"
        Me.RadRibbonBar1.Text = "velriVel 5th"
        Me.TabItem1.Name = "TabItem1"
        Me.TabItem1.Text = "Start"
        Me.TabItem2.Name = "TabItem2"
        Me.TabItem2.Text = "Settings"
        Me.RadMenuItem1.Name = "RadMenuItem1"
        Me.RadMenuItem1.Text = "www.scanner-vendor.example"
        '
        'RadRibbonBarCommandTab1
        '
        Me.RadRibbonBarCommandTab1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.Group_Capture, Me.Group_Filename, Me.Group_DocStack, Me.Group_Twain, Me.Group_Licence, Me.Group_Help})
        Me.RadRibbonBarCommandTab1.Name = "RadRibbonBarCommandTab1"
        Me.RadRibbonBarCommandTab1.Text = "Start"
        Me.RadRibbonBarCommandTab1.IsSelected = True
        Me.Group_Capture.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RButton_Scan, Me.RadRibbonBarButtonGroup1, Me.RCombo_AutoExportProfile})
        Me.Group_Capture.Name = "Group_Capture"
        Me.Group_Capture.Text = "Capture"
        Me.RButton_Scan.Name = "RButton_Scan"
        Me.RButton_Scan.Text = "Scan"
        Me.RadRibbonBarButtonGroup1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RTButton_Autocapture, Me.RTButton_MultiPageAssistent, Me.RTButton_AutoExport})
        Me.RadRibbonBarButtonGroup1.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.RadRibbonBarButtonGroup1.Name = "RadRibbonBarButtonGroup1"
        Me.RTButton_Autocapture.Name = "RTButton_Autocapture"
        Me.RTButton_Autocapture.Text = "Auto capture"
        Me.RTButton_MultiPageAssistent.Name = "RTButton_MultiPageAssistent"
        Me.RTButton_MultiPageAssistent.Text = "Multi-page assistant"
        Me.RTButton_AutoExport.Name = "RTButton_AutoExport"
        Me.RTButton_AutoExport.Text = "Auto export"
        Me.RCombo_AutoExportProfile.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadComboBoxItem1, Me.RadComboBoxItem2, Me.RadComboBoxItem3})
        Me.RCombo_AutoExportProfile.Name = "RCombo_AutoExportProfile"
        Me.RCombo_AutoExportProfile.MinSize = New System.Drawing.Size(140, 0)
        Me.RadComboBoxItem1.Name = "RadComboBoxItem1"
        Me.RadComboBoxItem2.Name = "RadComboBoxItem2"
        Me.RadComboBoxItem3.Name = "RadComboBoxItem3"
        Me.Group_Filename.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RButton_Dateiname})
        Me.Group_Filename.Name = "Group_Filename"
        Me.Group_Filename.Text = "File name"
        Me.RButton_Dateiname.Name = "RButton_Dateiname"
        Me.RButton_Dateiname.Text = "Name"
        Me.Group_DocStack.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RButton_View, Me.RButton_MergePages, Me.RButton_DeletePages, Me.RButton_MoveFiles, Me.RButton_Email})
        Me.Group_DocStack.Name = "Group_DocStack"
        Me.Group_DocStack.Text = "Pages"
        Me.RButton_View.Name = "RButton_View"
        Me.RButton_View.Text = "View"
        Me.RButton_MergePages.Name = "RButton_MergePages"
        Me.RButton_MergePages.Text = "Merge"
        Me.RButton_DeletePages.Name = "RButton_DeletePages"
        Me.RButton_DeletePages.Text = "Delete"
        Me.RButton_MoveFiles.Name = "RButton_MoveFiles"
        Me.RButton_MoveFiles.Text = "Transfer"
        Me.RButton_Email.Name = "RButton_Email"
        Me.RButton_Email.Text = "E-mail"
        Me.Group_Twain.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RButton_Twain, Me.RTButton_InsertBarcodeSeparatorPage})
        Me.Group_Twain.Name = "Group_Twain"
        Me.Group_Twain.Text = "TWAIN"
        Me.RButton_Twain.Name = "RButton_Twain"
        Me.RButton_Twain.Text = "Transfer"
        Me.RTButton_InsertBarcodeSeparatorPage.Name = "RTButton_InsertBarcodeSeparatorPage"
        Me.RTButton_InsertBarcodeSeparatorPage.Text = "Separator page"
        Me.Group_Licence.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RButton_Licence})
        Me.Group_Licence.Name = "Group_Licence"
        Me.Group_Licence.Text = "Licence"
        Me.RButton_Licence.Name = "RButton_Licence"
        Me.RButton_Licence.Text = "Register"
        Me.Group_Help.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RB_Help})
        Me.Group_Help.Name = "Group_Help"
        Me.Group_Help.Text = "Help"
        Me.RB_Help.Name = "RB_Help"
        Me.RB_Help.Text = "Help"
        '
        'RadRibbonBarCommandTab2
        '
        Me.RadRibbonBarCommandTab2.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadRibbonBarChunk5, Me.Group_Settings_TimeSettings})
        Me.RadRibbonBarCommandTab2.Name = "RadRibbonBarCommandTab2"
        Me.RadRibbonBarCommandTab2.Text = "Settings"
        Me.RadRibbonBarChunk5.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RTButton_Sound, Me.RTButton_AlwaysA4, Me.RTButton_Preview, Me.RTButton_UseLandatorViewer})
        Me.RadRibbonBarChunk5.Name = "RadRibbonBarChunk5"
        Me.RadRibbonBarChunk5.Text = "Options"
        Me.RTButton_Sound.Name = "RTButton_Sound"
        Me.RTButton_Sound.Text = "Sound"
        Me.RTButton_AlwaysA4.Name = "RTButton_AlwaysA4"
        Me.RTButton_AlwaysA4.Text = "Always A4"
        Me.RTButton_Preview.Name = "RTButton_Preview"
        Me.RTButton_Preview.Text = "Preview"
        Me.RTButton_UseLandatorViewer.Name = "RTButton_UseLandatorViewer"
        Me.RTButton_UseLandatorViewer.Text = "Viewer"
        Me.Group_Settings_TimeSettings.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RB_AdjustTimeSettings})
        Me.Group_Settings_TimeSettings.Name = "Group_Settings_TimeSettings"
        Me.Group_Settings_TimeSettings.Text = "Settings"
        Me.RB_AdjustTimeSettings.Name = "RB_AdjustTimeSettings"
        Me.RB_AdjustTimeSettings.Text = "Software settings"
        '
        'SplitContainer1: the camera view (left) beside the thumbnails (right)
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Panel1.Controls.Add(Me.CamControl1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TableLayoutPanel1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1016, 520)
        Me.SplitContainer1.SplitterDistance = 560
        Me.SplitContainer1.TabIndex = 1
        Me.CamControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CamControl1.Name = "CamControl1"
        Me.CamControl1.TabIndex = 0
        '
        'TableLayoutPanel1: the page buffer (column 0, shown by the multi-page assistant) and the pages
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FileThumb, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.TabIndex = 0
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.PageBufferThumb, 0, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Visible = False
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Name = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PageBufferThumb.ContextMenuStrip = Me.ContextMenuStrip2
        Me.PageBufferThumb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PageBufferThumb.Name = "PageBufferThumb"
        Me.PageBufferThumb.ThumbnailSize = New System.Drawing.Size(100, 100)
        Me.FileThumb.ContextMenuStrip = Me.ContextMenuStrip1
        Me.FileThumb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileThumb.Name = "FileThumb"
        '
        'ContextMenuStrip1 (pages) and ContextMenuStrip2 (page buffer)
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CtxMenu_MergePages, Me.CtxMenu_SplitPages, Me.CtxMenu_RenameFile})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.CtxMenu_MergePages.Name = "CtxMenu_MergePages"
        Me.CtxMenu_SplitPages.Name = "CtxMenu_SplitPages"
        Me.CtxMenu_RenameFile.Name = "CtxMenu_RenameFile"
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CtxMenu_CloseBuffer})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.CtxMenu_CloseBuffer.Name = "CtxMenu_CloseBuffer"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripProgressBar1, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Spring = True
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Visible = False
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        '
        'Timers: Timer_Snapshot waits for a steady brightness before a capture; the pause timer lets a
        'newly detected document settle before auto-capture takes it.
        '
        Me.Timer_Snapshot.Interval = 100
        Me.m_tmrNewObjDetected_PauseSymbol.Interval = 500
        '
        'Form1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1016, 683)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.RadRibbonBar1)
        Me.KeyPreview = True
        Me.Name = "Form1"
        Me.Text = "velriVel 5th"
        Me.RadRibbonBar1.EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

Partial Class CamControl
    Inherits System.Windows.Forms.UserControl

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CamControl))
        Me.AxSC_MVCam11 = New AxSC_MVCAM1Lib.AxSC_MVCam1()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.MainMenuButton_Colormode = New System.Windows.Forms.ToolStripSplitButton()
        Me.FarbeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraustufenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SchwarzWeißToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenuButton_Resolution = New System.Windows.Forms.ToolStripSplitButton()
        Me.DPI100ToolstripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DPI200ToolstripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DPI300ToolstripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DPI400ToolstripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenuButton_Filter = New System.Windows.Forms.ToolStripSplitButton()
        Me.FilterOnToolstripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FilterOffToolstripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenuButton_Laser = New System.Windows.Forms.ToolStripSplitButton()
        Me.LaserOnToolstripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LaserOffToolstripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenuButton_Light = New System.Windows.Forms.ToolStripButton()
        Me.MainMenuButton_Autocrop = New System.Windows.Forms.ToolStripSplitButton()
        Me.AutoCrop_Off = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoCrop_On = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoCrop_On_Intelligent = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoCrop_On_Multi = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenuButton_Options = New System.Windows.Forms.ToolStripSplitButton()
        Me.AutobrightnessToolstripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MusikEinausToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutomWeißabgleichToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenuButton_Orientation = New System.Windows.Forms.ToolStripSplitButton()
        Me.NichtGedrehtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RechtsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BüchermodusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CtrlContrastTrackbar1 = New ContrastTrackbar.ctrlContrastTrackbar()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.CtrlBrightnessTrackbar = New ContrastTrackbar.ctrlContrastTrackbar()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.AxSC_MVCam11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'AxSC_MVCam11
        '
        Me.AxSC_MVCam11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AxSC_MVCam11.Enabled = True
        Me.AxSC_MVCam11.Location = New System.Drawing.Point(0, 28)
        Me.AxSC_MVCam11.Margin = New System.Windows.Forms.Padding(0)
        Me.AxSC_MVCam11.Name = "AxSC_MVCam11"
        Me.AxSC_MVCam11.OcxState = CType(resources.GetObject("AxSC_MVCam11.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxSC_MVCam11.Size = New System.Drawing.Size(418, 430)
        Me.AxSC_MVCam11.TabIndex = 1
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MainMenuButton_Colormode, Me.MainMenuButton_Resolution, Me.MainMenuButton_Filter, Me.MainMenuButton_Laser, Me.MainMenuButton_Light, Me.MainMenuButton_Autocrop, Me.MainMenuButton_Options, Me.MainMenuButton_Orientation})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStrip1.Size = New System.Drawing.Size(418, 28)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'MainMenuButton_Colormode
        '
        Me.MainMenuButton_Colormode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MainMenuButton_Colormode.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FarbeToolStripMenuItem, Me.GraustufenToolStripMenuItem, Me.SchwarzWeißToolStripMenuItem})
        Me.MainMenuButton_Colormode.Image = My.Resources.Resources.n_color
        Me.MainMenuButton_Colormode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MainMenuButton_Colormode.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.MainMenuButton_Colormode.Name = "MainMenuButton_Colormode"
        Me.MainMenuButton_Colormode.Size = New System.Drawing.Size(40, 25)
        Me.MainMenuButton_Colormode.Text = "ToolStripButton1"
        '
        'FarbeToolStripMenuItem
        '
        Me.FarbeToolStripMenuItem.Image = My.Resources.Resources.n_color
        Me.FarbeToolStripMenuItem.Name = "FarbeToolStripMenuItem"
        Me.FarbeToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.FarbeToolStripMenuItem.Text = "Farbe"
        '
        'GraustufenToolStripMenuItem
        '
        Me.GraustufenToolStripMenuItem.Image = My.Resources.Resources.n_grey_16x16
        Me.GraustufenToolStripMenuItem.Name = "GraustufenToolStripMenuItem"
        Me.GraustufenToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.GraustufenToolStripMenuItem.Text = "Graustufen"
        '
        'SchwarzWeißToolStripMenuItem
        '
        Me.SchwarzWeißToolStripMenuItem.Image = My.Resources.Resources.n_bw_16x16
        Me.SchwarzWeißToolStripMenuItem.Name = "SchwarzWeißToolStripMenuItem"
        Me.SchwarzWeißToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.SchwarzWeißToolStripMenuItem.Text = "Schwarz-Weiß"
        '
        'MainMenuButton_Resolution
        '
        Me.MainMenuButton_Resolution.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MainMenuButton_Resolution.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DPI100ToolstripMenuItem, Me.DPI200ToolstripMenuItem, Me.DPI300ToolstripMenuItem, Me.DPI400ToolstripMenuItem})
        Me.MainMenuButton_Resolution.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MainMenuButton_Resolution.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.MainMenuButton_Resolution.Name = "MainMenuButton_Resolution"
        Me.MainMenuButton_Resolution.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.MainMenuButton_Resolution.Size = New System.Drawing.Size(17, 25)
        Me.MainMenuButton_Resolution.Text = "ToolStripSplitButton1"
        '
        'DPI100ToolstripMenuItem
        '
        Me.DPI100ToolstripMenuItem.Name = "DPI100ToolstripMenuItem"
        Me.DPI100ToolstripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.DPI100ToolstripMenuItem.Text = "100 dpi"
        '
        'DPI200ToolstripMenuItem
        '
        Me.DPI200ToolstripMenuItem.Name = "DPI200ToolstripMenuItem"
        Me.DPI200ToolstripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.DPI200ToolstripMenuItem.Text = "200 dpi"
        '
        'DPI300ToolstripMenuItem
        '
        Me.DPI300ToolstripMenuItem.Name = "DPI300ToolstripMenuItem"
        Me.DPI300ToolstripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.DPI300ToolstripMenuItem.Text = "300 dpi"
        '
        'DPI400ToolstripMenuItem
        '
        Me.DPI400ToolstripMenuItem.Name = "DPI400ToolstripMenuItem"
        Me.DPI400ToolstripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.DPI400ToolstripMenuItem.Text = "400 dpi"
        '
        'MainMenuButton_Filter
        '
        Me.MainMenuButton_Filter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MainMenuButton_Filter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FilterOnToolstripMenuItem, Me.FilterOffToolstripMenuItem})
        Me.MainMenuButton_Filter.Image = CType(resources.GetObject("MainMenuButton_Filter.Image"), System.Drawing.Image)
        Me.MainMenuButton_Filter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MainMenuButton_Filter.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.MainMenuButton_Filter.Name = "MainMenuButton_Filter"
        Me.MainMenuButton_Filter.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.MainMenuButton_Filter.Size = New System.Drawing.Size(41, 25)
        Me.MainMenuButton_Filter.Text = "ToolStripButton2"
        '
        'FilterOnToolstripMenuItem
        '
        Me.FilterOnToolstripMenuItem.Name = "FilterOnToolstripMenuItem"
        Me.FilterOnToolstripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.FilterOnToolstripMenuItem.Text = "ToolStripMenuItem1"
        '
        'FilterOffToolstripMenuItem
        '
        Me.FilterOffToolstripMenuItem.Name = "FilterOffToolstripMenuItem"
        Me.FilterOffToolstripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.FilterOffToolstripMenuItem.Text = "ToolStripMenuItem2"
        '
        'MainMenuButton_Laser
        '
        Me.MainMenuButton_Laser.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MainMenuButton_Laser.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LaserOnToolstripMenuItem, Me.LaserOffToolstripMenuItem})
        Me.MainMenuButton_Laser.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MainMenuButton_Laser.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.MainMenuButton_Laser.Name = "MainMenuButton_Laser"
        Me.MainMenuButton_Laser.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.MainMenuButton_Laser.Size = New System.Drawing.Size(17, 25)
        Me.MainMenuButton_Laser.Text = "ToolStripButton1"
        '
        'LaserOnToolstripMenuItem
        '
        Me.LaserOnToolstripMenuItem.Name = "LaserOnToolstripMenuItem"
        Me.LaserOnToolstripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.LaserOnToolstripMenuItem.Text = "LaserOnToolstripMenuItem"
        '
        'LaserOffToolstripMenuItem
        '
        Me.LaserOffToolstripMenuItem.Name = "LaserOffToolstripMenuItem"
        Me.LaserOffToolstripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.LaserOffToolstripMenuItem.Text = "LaserOffToolstripMenuItem"
        '
        'MainMenuButton_Light
        '
        Me.MainMenuButton_Light.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MainMenuButton_Light.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MainMenuButton_Light.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.MainMenuButton_Light.Name = "MainMenuButton_Light"
        Me.MainMenuButton_Light.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.MainMenuButton_Light.Size = New System.Drawing.Size(23, 25)
        Me.MainMenuButton_Light.Text = "ToolStripButton3"
        '
        'MainMenuButton_Autocrop
        '
        Me.MainMenuButton_Autocrop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MainMenuButton_Autocrop.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutoCrop_Off, Me.AutoCrop_On, Me.AutoCrop_On_Intelligent, Me.AutoCrop_On_Multi})
        Me.MainMenuButton_Autocrop.Image = CType(resources.GetObject("MainMenuButton_Autocrop.Image"), System.Drawing.Image)
        Me.MainMenuButton_Autocrop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MainMenuButton_Autocrop.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.MainMenuButton_Autocrop.Name = "MainMenuButton_Autocrop"
        Me.MainMenuButton_Autocrop.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.MainMenuButton_Autocrop.Size = New System.Drawing.Size(41, 25)
        Me.MainMenuButton_Autocrop.Text = "ToolStripButton1"
        '
        'AutoCrop_Off
        '
        Me.AutoCrop_Off.Name = "AutoCrop_Off"
        Me.AutoCrop_Off.Size = New System.Drawing.Size(205, 22)
        Me.AutoCrop_Off.Text = "AutoCrop_Off"
        '
        'AutoCrop_On
        '
        Me.AutoCrop_On.Name = "AutoCrop_On"
        Me.AutoCrop_On.Size = New System.Drawing.Size(205, 22)
        Me.AutoCrop_On.Text = "AutoCrop_On"
        '
        'AutoCrop_On_Intelligent
        '
        Me.AutoCrop_On_Intelligent.Name = "AutoCrop_On_Intelligent"
        Me.AutoCrop_On_Intelligent.Size = New System.Drawing.Size(205, 22)
        Me.AutoCrop_On_Intelligent.Text = "AutoCrop_On_Intelligent"
        '
        'AutoCrop_On_Multi
        '
        Me.AutoCrop_On_Multi.Name = "AutoCrop_On_Multi"
        Me.AutoCrop_On_Multi.Size = New System.Drawing.Size(205, 22)
        Me.AutoCrop_On_Multi.Text = "Multi-Detection"
        '
        'MainMenuButton_Options
        '
        Me.MainMenuButton_Options.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.MainMenuButton_Options.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MainMenuButton_Options.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutobrightnessToolstripMenuItem, Me.ToolStripSeparator1, Me.MusikEinausToolStripMenuItem, Me.AutomWeißabgleichToolStripMenuItem})
        Me.MainMenuButton_Options.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MainMenuButton_Options.Name = "MainMenuButton_Options"
        Me.MainMenuButton_Options.Size = New System.Drawing.Size(16, 25)
        Me.MainMenuButton_Options.Text = "ToolStripSplitButton1"
        '
        'AutobrightnessToolstripMenuItem
        '
        Me.AutobrightnessToolstripMenuItem.Name = "AutobrightnessToolstripMenuItem"
        Me.AutobrightnessToolstripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.AutobrightnessToolstripMenuItem.Text = "Autobrightness"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(182, 6)
        '
        'MusikEinausToolStripMenuItem
        '
        Me.MusikEinausToolStripMenuItem.Checked = True
        Me.MusikEinausToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MusikEinausToolStripMenuItem.Name = "MusikEinausToolStripMenuItem"
        Me.MusikEinausToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.MusikEinausToolStripMenuItem.Text = "Musik ein/aus"
        '
        'AutomWeißabgleichToolStripMenuItem
        '
        Me.AutomWeißabgleichToolStripMenuItem.Name = "AutomWeißabgleichToolStripMenuItem"
        Me.AutomWeißabgleichToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.AutomWeißabgleichToolStripMenuItem.Text = "autom. Weißabgleich"
        '
        'MainMenuButton_Orientation
        '
        Me.MainMenuButton_Orientation.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.MainMenuButton_Orientation.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MainMenuButton_Orientation.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NichtGedrehtToolStripMenuItem, Me.LinksToolStripMenuItem, Me.RechtsToolStripMenuItem, Me.BüchermodusToolStripMenuItem})
        Me.MainMenuButton_Orientation.Image = CType(resources.GetObject("MainMenuButton_Orientation.Image"), System.Drawing.Image)
        Me.MainMenuButton_Orientation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MainMenuButton_Orientation.Name = "MainMenuButton_Orientation"
        Me.MainMenuButton_Orientation.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.MainMenuButton_Orientation.Size = New System.Drawing.Size(41, 25)
        Me.MainMenuButton_Orientation.Text = "ToolStripSplitButton1"
        '
        'NichtGedrehtToolStripMenuItem
        '
        Me.NichtGedrehtToolStripMenuItem.Name = "NichtGedrehtToolStripMenuItem"
        Me.NichtGedrehtToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.NichtGedrehtToolStripMenuItem.Text = "nicht gedreht"
        '
        'LinksToolStripMenuItem
        '
        Me.LinksToolStripMenuItem.Name = "LinksToolStripMenuItem"
        Me.LinksToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.LinksToolStripMenuItem.Text = "90° links"
        '
        'RechtsToolStripMenuItem
        '
        Me.RechtsToolStripMenuItem.Name = "RechtsToolStripMenuItem"
        Me.RechtsToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.RechtsToolStripMenuItem.Text = "90° rechts"
        '
        'BüchermodusToolStripMenuItem
        '
        Me.BüchermodusToolStripMenuItem.Name = "BüchermodusToolStripMenuItem"
        Me.BüchermodusToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.BüchermodusToolStripMenuItem.Text = "Büchermodus"
        '
        'CtrlContrastTrackbar1
        '
        Me.CtrlContrastTrackbar1.BackColor = System.Drawing.Color.Transparent
        Me.CtrlContrastTrackbar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.CtrlContrastTrackbar1.Location = New System.Drawing.Point(3, 481)
        Me.CtrlContrastTrackbar1.Maxmimun = 10
        Me.CtrlContrastTrackbar1.Minimum = 0
        Me.CtrlContrastTrackbar1.Name = "CtrlContrastTrackbar1"
        Me.CtrlContrastTrackbar1.Size = New System.Drawing.Size(412, 28)
        Me.CtrlContrastTrackbar1.TabIndex = 0
        Me.CtrlContrastTrackbar1.Value = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        If Me.ImageList1.Images.Count = 0 Then For i As Integer = 0 To 32 : Me.ImageList1.Images.Add(CType(resources.GetObject("ImageList1.Image" & i), System.Drawing.Image)) : Next ' without a stream (none can be made off Windows) the pictures come one by one
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "apps_48x48.png")
        Me.ImageList1.Images.SetKeyName(1, "docs_48x48.png")
        Me.ImageList1.Images.SetKeyName(2, "music_48x48.png")
        Me.ImageList1.Images.SetKeyName(3, "opts_48x48.png")
        Me.ImageList1.Images.SetKeyName(4, "Textfilter-on.png")
        Me.ImageList1.Images.SetKeyName(5, "100dpi.png")
        Me.ImageList1.Images.SetKeyName(6, "200dpi.png")
        Me.ImageList1.Images.SetKeyName(7, "300dpi.png")
        Me.ImageList1.Images.SetKeyName(8, "400dpi.png")
        Me.ImageList1.Images.SetKeyName(9, "Autobrightness.png")
        Me.ImageList1.Images.SetKeyName(10, "Autoscan-off.png")
        Me.ImageList1.Images.SetKeyName(11, "Autoscan-on.png")
        Me.ImageList1.Images.SetKeyName(12, "blackwhite.png")
        Me.ImageList1.Images.SetKeyName(13, "Bookmode.png")
        Me.ImageList1.Images.SetKeyName(14, "Brightness-minus.png")
        Me.ImageList1.Images.SetKeyName(15, "Brightness-plus.png")
        Me.ImageList1.Images.SetKeyName(16, "color.png")
        Me.ImageList1.Images.SetKeyName(17, "Extras.png")
        Me.ImageList1.Images.SetKeyName(18, "greyscale.png")
        Me.ImageList1.Images.SetKeyName(19, "Kontrast-minus.png")
        Me.ImageList1.Images.SetKeyName(20, "Kontrast-plus.png")
        Me.ImageList1.Images.SetKeyName(21, "landscape.png")
        Me.ImageList1.Images.SetKeyName(22, "laser-off.png")
        Me.ImageList1.Images.SetKeyName(23, "laser-on.png")
        Me.ImageList1.Images.SetKeyName(24, "light-off.png")
        Me.ImageList1.Images.SetKeyName(25, "light-on.png")
        Me.ImageList1.Images.SetKeyName(26, "Portrait-left.png")
        Me.ImageList1.Images.SetKeyName(27, "Portrait-right.png")
        Me.ImageList1.Images.SetKeyName(28, "Textfilter-off.png")
        Me.ImageList1.Images.SetKeyName(29, "Autoscan-on-intelligent.png")
        Me.ImageList1.Images.SetKeyName(30, "Autoscan-on-multi.png")
        Me.ImageList1.Images.SetKeyName(31, "Autoscan-on-intelligent_new.png")
        Me.ImageList1.Images.SetKeyName(32, "Autoscan-on-multi_new.png")
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 23)
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.ToolStrip1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CtrlContrastTrackbar1, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.AxSC_MVCam11, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.CtrlBrightnessTrackbar, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(418, 546)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'CtrlBrightnessTrackbar
        '
        Me.CtrlBrightnessTrackbar.BackColor = System.Drawing.Color.Transparent
        Me.CtrlBrightnessTrackbar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrlBrightnessTrackbar.Location = New System.Drawing.Point(3, 515)
        Me.CtrlBrightnessTrackbar.Maxmimun = 10
        Me.CtrlBrightnessTrackbar.Minimum = 0
        Me.CtrlBrightnessTrackbar.Name = "CtrlBrightnessTrackbar"
        Me.CtrlBrightnessTrackbar.Size = New System.Drawing.Size(412, 28)
        Me.CtrlBrightnessTrackbar.TabIndex = 4
        Me.CtrlBrightnessTrackbar.Value = 0
        Me.CtrlBrightnessTrackbar.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(3, 458)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(412, 20)
        Me.Label1.TabIndex = 5
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CamControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "CamControl"
        Me.Size = New System.Drawing.Size(418, 546)
        CType(Me.AxSC_MVCam11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(false)
        Me.ToolStrip1.PerformLayout
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.TableLayoutPanel1.PerformLayout
        Me.ResumeLayout(false)

End Sub
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScreenControl
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScreenControl))
        Me.TabItem1 = New Telerik.WinControls.UI.TabItem()
        Me.TabItem2 = New Telerik.WinControls.UI.TabItem()
        Me.TabItem3 = New Telerik.WinControls.UI.TabItem()
        Me.Timer_CaptureFocus = New System.Windows.Forms.Timer(Me.components)
        Me.TimerVolumeCtrl = New System.Windows.Forms.Timer(Me.components)
        Me.FileView1 = New LogicNP.FileViewControl.FileView(Me.components)
        Me.TimerAutoRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.RadButtonElement1 = New Telerik.WinControls.UI.RadButtonElement()
        Me.RadThemeManager1 = New Telerik.WinControls.RadThemeManager()
        Me.Label_Rotation = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RadRibbonBar_ControlCenter = New Telerik.WinControls.UI.RadRibbonBar()
        Me.RadRibbonBarCommandTab1 = New Telerik.WinControls.UI.RibbonTab()
        Me.RadRibbonBarChunk1 = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.RB_Refresh = New Telerik.WinControls.UI.RadButtonElement()
        Me.RTB_AutoRefresh = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.RadRibbonBarChunk2 = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.RB_Navigation = New Telerik.WinControls.UI.RadButtonElement()
        Me.RadRibbonBarButtonGroup1 = New Telerik.WinControls.UI.RadRibbonBarButtonGroup()
        Me.RB_ZoomIn = New Telerik.WinControls.UI.RadButtonElement()
        Me.RB_ZoomOut = New Telerik.WinControls.UI.RadButtonElement()
        Me.RB_ToggleRotation = New Telerik.WinControls.UI.RadButtonElement()
        Me.RadRibbonBarChunk7 = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.RB_SaveScreen2 = New Telerik.WinControls.UI.RadButtonElement()
        Me.RB_PrintScreen = New Telerik.WinControls.UI.RadButtonElement()
        Me.RadRibbonBarGroup2 = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.RB_Help2 = New Telerik.WinControls.UI.RadButtonElement()
        Me.RadRibbonBarCommandTab2 = New Telerik.WinControls.UI.RibbonTab()
        Me.RadRibbonBarChunk4 = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.RTB_AutoZoom = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.RadRibbonBarChunk8 = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.RTB_Laser = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.RTB_Light = New Telerik.WinControls.UI.RadToggleButtonElement()
        Me.RadRibbonBarChunk3 = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.RB_Licence = New Telerik.WinControls.UI.RadButtonElement()
        Me.RadRibbonBarGroup1 = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.RB_Help = New Telerik.WinControls.UI.RadButtonElement()
        Me.RadRibbonBarCommandTab3 = New Telerik.WinControls.UI.RibbonTab()
        Me.RadRibbonBarChunk5 = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.RB_SaveFile = New Telerik.WinControls.UI.RadButtonElement()
        Me.RGroup_Email = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.RB_Email = New Telerik.WinControls.UI.RadButtonElement()
        Me.RGroup_Docuware = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.RButton_Docuware = New Telerik.WinControls.UI.RadButtonElement()
        Me.RB_MinMax = New Telerik.WinControls.UI.RadButtonElement()
        Me.RadButtonElement2 = New Telerik.WinControls.UI.RadButtonElement()
        Me.RadButtonElement3 = New Telerik.WinControls.UI.RadButtonElement()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.ImagePrintDocument1 = New Atalasoft.Imaging.WinControls.ImagePrintDocument()
        Me.CamControl1 = New sceye_menucam2.CamControl()
        Me.Panel1.SuspendLayout()
        CType(Me.RadRibbonBar_ControlCenter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabItem1
        '
        Me.TabItem1.CanFocus = True
        Me.TabItem1.Class = "TabItem"
        '
        '
        '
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
        'TabItem2
        '
        Me.TabItem2.CanFocus = True
        Me.TabItem2.Class = "TabItem"
        '
        '
        '
        Me.TabItem2.ContentPanel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TabItem2.ContentPanel.CausesValidation = True
        Me.TabItem2.ContentPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabItem2.ContentPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TabItem2.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.TabItem2.ContentPanel.Size = New System.Drawing.Size(200, 100)
        Me.TabItem2.Name = "TabItem2"
        Me.TabItem2.Text = "Options"
        Me.TabItem2.ToolTipText = Nothing
        '
        'TabItem3
        '
        Me.TabItem3.CanFocus = True
        Me.TabItem3.Class = "TabItem"
        '
        '
        '
        Me.TabItem3.ContentPanel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TabItem3.ContentPanel.CausesValidation = True
        Me.TabItem3.ContentPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabItem3.ContentPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TabItem3.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.TabItem3.ContentPanel.Size = New System.Drawing.Size(200, 100)
        Me.TabItem3.Name = "TabItem3"
        Me.TabItem3.Text = "History"
        Me.TabItem3.ToolTipText = Nothing
        '
        'Timer_CaptureFocus
        '
        Me.Timer_CaptureFocus.Enabled = True
        Me.Timer_CaptureFocus.Interval = 1000
        '
        'TimerVolumeCtrl
        '
        Me.TimerVolumeCtrl.Interval = 1000
        '
        'FileView1
        '
        Me.FileView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileView1.Location = New System.Drawing.Point(0, 0)
        Me.FileView1.Name = "FileView1"
        Me.FileView1.Size = New System.Drawing.Size(473, 497)
        Me.FileView1.TabIndex = 26
        Me.FileView1.Text = "FileView1"
        Me.FileView1.ViewStyle = LogicNP.FileViewControl.ViewStyles.Thumbnail
        Me.FileView1.Visible = False
        '
        'TimerAutoRefresh
        '
        Me.TimerAutoRefresh.Interval = 1000
        '
        'RadButtonElement1
        '
        Me.RadButtonElement1.CanFocus = True
        Me.RadButtonElement1.Class = "RibbonBarButtonElement"
        Me.RadButtonElement1.Name = "RadButtonElement1"
        Me.RadButtonElement1.Text = "Laser ein/aus"
        Me.RadButtonElement1.ToolTipText = Nothing
        '
        'Label_Rotation
        '
        Me.Label_Rotation.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label_Rotation.Location = New System.Drawing.Point(0, 639)
        Me.Label_Rotation.Name = "Label_Rotation"
        Me.Label_Rotation.Size = New System.Drawing.Size(473, 13)
        Me.Label_Rotation.TabIndex = 27
        Me.Label_Rotation.Text = "Label1"
        Me.Label_Rotation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.FileView1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 142)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(473, 497)
        Me.Panel1.TabIndex = 29
        '
        'RadRibbonBar_ControlCenter
        '
        Me.RadRibbonBar_ControlCenter.AutoSize = True
        Me.RadRibbonBar_ControlCenter.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.RadRibbonBar_ControlCenter.CommandTabs.AddRange(New Telerik.WinControls.RadItem() {Me.RadRibbonBarCommandTab1, Me.RadRibbonBarCommandTab2, Me.RadRibbonBarCommandTab3})
        Me.RadRibbonBar_ControlCenter.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadRibbonBar_ControlCenter.EnableKeyMap = True
        Me.RadRibbonBar_ControlCenter.ExitButton.Text = "Exit"
        Me.RadRibbonBar_ControlCenter.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadRibbonBar_ControlCenter.Location = New System.Drawing.Point(0, 0)
        Me.RadRibbonBar_ControlCenter.Name = "RadRibbonBar_ControlCenter"
        Me.RadRibbonBar_ControlCenter.OptionsButton.Text = "Options"
        Me.RadRibbonBar_ControlCenter.QuickAccessToolBarHeight = 20
        Me.RadRibbonBar_ControlCenter.QuickAccessToolBarItems.AddRange(New Telerik.WinControls.RadItem() {Me.RB_MinMax})
        Me.RadRibbonBar_ControlCenter.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren
        Me.RadRibbonBar_ControlCenter.RootElement.ToolTipText = Nothing
        Me.RadRibbonBar_ControlCenter.Size = New System.Drawing.Size(473, 142)
        Me.RadRibbonBar_ControlCenter.StartButtonImage = CType(resources.GetObject("RadRibbonBar_ControlCenter.StartButtonImage"), System.Drawing.Image)
        Me.RadRibbonBar_ControlCenter.TabIndex = 24
        Me.RadRibbonBar_ControlCenter.Text = "Control Center"
        Me.RadRibbonBar_ControlCenter.ThemeName = "sceye3rd"
        '
        'RadRibbonBarCommandTab1
        '
        Me.RadRibbonBarCommandTab1.Alignment = System.Drawing.ContentAlignment.BottomLeft
        '
        '
        '
        Me.RadRibbonBarCommandTab1.ContentPanel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.RadRibbonBarCommandTab1.ContentPanel.CausesValidation = True
        Me.RadRibbonBarCommandTab1.ContentPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadRibbonBarCommandTab1.ContentPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadRibbonBarCommandTab1.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.RadRibbonBarCommandTab1.ContentPanel.Size = New System.Drawing.Size(200, 100)
        Me.RadRibbonBarCommandTab1.IsSelected = True
        Me.RadRibbonBarCommandTab1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadRibbonBarChunk1, Me.RadRibbonBarChunk2, Me.RadRibbonBarChunk7, Me.RadRibbonBarGroup2})
        Me.RadRibbonBarCommandTab1.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.RadRibbonBarCommandTab1.Name = "RadRibbonBarCommandTab1"
        Me.RadRibbonBarCommandTab1.StretchHorizontally = False
        Me.RadRibbonBarCommandTab1.Text = "Start"
        '
        'RadRibbonBarChunk1
        '
        Me.RadRibbonBarChunk1.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadRibbonBarChunk1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RB_Refresh, Me.RTB_AutoRefresh})
        Me.RadRibbonBarChunk1.Name = "RadRibbonBarChunk1"
        Me.RadRibbonBarChunk1.Text = "Mainview"
        Me.RadRibbonBarChunk1.ToolTipText = Nothing
        '
        'RB_Refresh
        '
        Me.RB_Refresh.CanFocus = True
        Me.RB_Refresh.Class = "RibbonBarButtonElement"
        Me.RB_Refresh.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_Refresh.Image = CType(resources.GetObject("RB_Refresh.Image"), System.Drawing.Image)
        Me.RB_Refresh.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_Refresh.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RB_Refresh.Name = "RB_Refresh"
        Me.RB_Refresh.Text = "Refresh"
        Me.RB_Refresh.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.RB_Refresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RB_Refresh.ToolTipText = Nothing
        '
        'RTB_AutoRefresh
        '
        Me.RTB_AutoRefresh.CanFocus = True
        Me.RTB_AutoRefresh.Class = "RibbonBarButtonElement"
        Me.RTB_AutoRefresh.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RTB_AutoRefresh.Image = CType(resources.GetObject("RTB_AutoRefresh.Image"), System.Drawing.Image)
        Me.RTB_AutoRefresh.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RTB_AutoRefresh.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RTB_AutoRefresh.Name = "RTB_AutoRefresh"
        Me.RTB_AutoRefresh.Text = "Autorefresh"
        Me.RTB_AutoRefresh.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.RTB_AutoRefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RTB_AutoRefresh.ToolTipText = Nothing
        '
        'RadRibbonBarChunk2
        '
        Me.RadRibbonBarChunk2.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadRibbonBarChunk2.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RB_Navigation, Me.RadRibbonBarButtonGroup1})
        Me.RadRibbonBarChunk2.Name = "RadRibbonBarChunk2"
        Me.RadRibbonBarChunk2.Text = "View"
        Me.RadRibbonBarChunk2.ToolTipText = Nothing
        '
        'RB_Navigation
        '
        Me.RB_Navigation.CanFocus = True
        Me.RB_Navigation.Class = "RibbonBarButtonElement"
        Me.RB_Navigation.DisplayStyle = CType(2, Telerik.WinControls.DisplayStyle)
        Me.RB_Navigation.Image = CType(resources.GetObject("RB_Navigation.Image"), System.Drawing.Image)
        Me.RB_Navigation.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RB_Navigation.Name = "RB_Navigation"
        Me.RB_Navigation.Text = "Move"
        Me.RB_Navigation.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RB_Navigation.ToolTipText = Nothing
        '
        'RadRibbonBarButtonGroup1
        '
        Me.RadRibbonBarButtonGroup1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RB_ZoomIn, Me.RB_ZoomOut, Me.RB_ToggleRotation})
        Me.RadRibbonBarButtonGroup1.Margin = New System.Windows.Forms.Padding(2, 10, 2, 0)
        Me.RadRibbonBarButtonGroup1.Name = "RadRibbonBarButtonGroup1"
        Me.RadRibbonBarButtonGroup1.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.RadRibbonBarButtonGroup1.Padding = New System.Windows.Forms.Padding(1)
        Me.RadRibbonBarButtonGroup1.Text = "RadRibbonBarButtonGroup1"
        Me.RadRibbonBarButtonGroup1.ToolTipText = Nothing
        '
        'RB_ZoomIn
        '
        Me.RB_ZoomIn.CanFocus = True
        Me.RB_ZoomIn.Class = "ButtonElement"
        Me.RB_ZoomIn.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_ZoomIn.Image = CType(resources.GetObject("RB_ZoomIn.Image"), System.Drawing.Image)
        Me.RB_ZoomIn.Margin = New System.Windows.Forms.Padding(2)
        Me.RB_ZoomIn.Name = "RB_ZoomIn"
        Me.RB_ZoomIn.ShowBorder = False
        Me.RB_ZoomIn.Text = "ZoomIn"
        Me.RB_ZoomIn.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.RB_ZoomIn.ToolTipText = Nothing
        '
        'RB_ZoomOut
        '
        Me.RB_ZoomOut.CanFocus = True
        Me.RB_ZoomOut.Class = "ButtonElement"
        Me.RB_ZoomOut.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_ZoomOut.Image = CType(resources.GetObject("RB_ZoomOut.Image"), System.Drawing.Image)
        Me.RB_ZoomOut.Margin = New System.Windows.Forms.Padding(2)
        Me.RB_ZoomOut.Name = "RB_ZoomOut"
        Me.RB_ZoomOut.ShowBorder = False
        Me.RB_ZoomOut.Text = "ZoomOut"
        Me.RB_ZoomOut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.RB_ZoomOut.ToolTipText = Nothing
        '
        'RB_ToggleRotation
        '
        Me.RB_ToggleRotation.Class = "ButtonElement"
        Me.RB_ToggleRotation.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_ToggleRotation.Name = "RB_ToggleRotation"
        Me.RB_ToggleRotation.ShowBorder = False
        Me.RB_ToggleRotation.Text = "Hoch-/Querformat"
        '
        'RadRibbonBarChunk7
        '
        Me.RadRibbonBarChunk7.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadRibbonBarChunk7.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RB_SaveScreen2, Me.RB_PrintScreen})
        Me.RadRibbonBarChunk7.Name = "RadRibbonBarChunk7"
        Me.RadRibbonBarChunk7.Text = "Save / Print Screen"
        Me.RadRibbonBarChunk7.ToolTipText = Nothing
        '
        'RB_SaveScreen2
        '
        Me.RB_SaveScreen2.CanFocus = True
        Me.RB_SaveScreen2.Class = "RibbonBarButtonElement"
        Me.RB_SaveScreen2.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_SaveScreen2.Image = CType(resources.GetObject("RB_SaveScreen2.Image"), System.Drawing.Image)
        Me.RB_SaveScreen2.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_SaveScreen2.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RB_SaveScreen2.MinSize = New System.Drawing.Size(50, 0)
        Me.RB_SaveScreen2.Name = "RB_SaveScreen2"
        Me.RB_SaveScreen2.StringAlignment = System.Drawing.StringAlignment.Center
        Me.RB_SaveScreen2.Text = "Save"
        Me.RB_SaveScreen2.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.RB_SaveScreen2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RB_SaveScreen2.ToolTipText = Nothing
        '
        'RB_PrintScreen
        '
        Me.RB_PrintScreen.Class = "RB_PrintScreen"
        Me.RB_PrintScreen.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_PrintScreen.Image = My.Resources.Resources.print_32x32
        Me.RB_PrintScreen.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_PrintScreen.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RB_PrintScreen.MinSize = New System.Drawing.Size(50, 0)
        Me.RB_PrintScreen.Name = "RB_PrintScreen"
        Me.RB_PrintScreen.Text = "Print"
        Me.RB_PrintScreen.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.RB_PrintScreen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'RadRibbonBarGroup2
        '
        Me.RadRibbonBarGroup2.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadRibbonBarGroup2.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RB_Help2})
        Me.RadRibbonBarGroup2.Name = "RadRibbonBarGroup2"
        Me.RadRibbonBarGroup2.Text = "Hilfe"
        '
        'RB_Help2
        '
        Me.RB_Help2.Class = "RibbonBarButtonElement"
        Me.RB_Help2.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_Help2.Image = CType(resources.GetObject("RB_Help2.Image"), System.Drawing.Image)
        Me.RB_Help2.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_Help2.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RB_Help2.MinSize = New System.Drawing.Size(50, 0)
        Me.RB_Help2.Name = "RB_Help2"
        Me.RB_Help2.Text = "Hilfe"
        Me.RB_Help2.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.RB_Help2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'RadRibbonBarCommandTab2
        '
        Me.RadRibbonBarCommandTab2.Alignment = System.Drawing.ContentAlignment.BottomLeft
        '
        '
        '
        Me.RadRibbonBarCommandTab2.ContentPanel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.RadRibbonBarCommandTab2.ContentPanel.CausesValidation = True
        Me.RadRibbonBarCommandTab2.ContentPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadRibbonBarCommandTab2.ContentPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadRibbonBarCommandTab2.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.RadRibbonBarCommandTab2.ContentPanel.Size = New System.Drawing.Size(200, 100)
        Me.RadRibbonBarCommandTab2.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadRibbonBarChunk4, Me.RadRibbonBarChunk8, Me.RadRibbonBarChunk3, Me.RadRibbonBarGroup1})
        Me.RadRibbonBarCommandTab2.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.RadRibbonBarCommandTab2.Name = "RadRibbonBarCommandTab2"
        Me.RadRibbonBarCommandTab2.StretchHorizontally = False
        Me.RadRibbonBarCommandTab2.Text = "Options"
        '
        'RadRibbonBarChunk4
        '
        Me.RadRibbonBarChunk4.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RTB_AutoZoom})
        Me.RadRibbonBarChunk4.Name = "RadRibbonBarChunk4"
        Me.RadRibbonBarChunk4.Text = "View"
        Me.RadRibbonBarChunk4.ToolTipText = Nothing
        Me.RadRibbonBarChunk4.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'RTB_AutoZoom
        '
        Me.RTB_AutoZoom.CanFocus = True
        Me.RTB_AutoZoom.Class = "RibbonBarButtonElement"
        Me.RTB_AutoZoom.Image = CType(resources.GetObject("RTB_AutoZoom.Image"), System.Drawing.Image)
        Me.RTB_AutoZoom.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RTB_AutoZoom.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RTB_AutoZoom.Name = "RTB_AutoZoom"
        Me.RTB_AutoZoom.Text = "Autozoom"
        Me.RTB_AutoZoom.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RTB_AutoZoom.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
        Me.RTB_AutoZoom.ToolTipText = Nothing
        '
        'RadRibbonBarChunk8
        '
        Me.RadRibbonBarChunk8.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RTB_Laser, Me.RTB_Light})
        Me.RadRibbonBarChunk8.Name = "RadRibbonBarChunk8"
        Me.RadRibbonBarChunk8.Text = "Laser und Licht"
        Me.RadRibbonBarChunk8.ToolTipText = Nothing
        '
        'RTB_Laser
        '
        Me.RTB_Laser.CanFocus = True
        Me.RTB_Laser.Class = "RibbonBarButtonElement"
        Me.RTB_Laser.Image = CType(resources.GetObject("RTB_Laser.Image"), System.Drawing.Image)
        Me.RTB_Laser.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RTB_Laser.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RTB_Laser.Name = "RTB_Laser"
        Me.RTB_Laser.Text = "Laser ein/aus"
        Me.RTB_Laser.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RTB_Laser.ToolTipText = Nothing
        '
        'RTB_Light
        '
        Me.RTB_Light.Class = "RibbonBarButtonElement"
        Me.RTB_Light.Image = My.Resources.Resources.new_32x32
        Me.RTB_Light.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RTB_Light.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RTB_Light.Name = "RTB_Light"
        Me.RTB_Light.Text = "Licht ein/aus"
        Me.RTB_Light.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'RadRibbonBarChunk3
        '
        Me.RadRibbonBarChunk3.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RB_Licence})
        Me.RadRibbonBarChunk3.Name = "RadRibbonBarChunk3"
        Me.RadRibbonBarChunk3.Text = "Lizenz"
        Me.RadRibbonBarChunk3.ToolTipText = Nothing
        '
        'RB_Licence
        '
        Me.RB_Licence.CanFocus = True
        Me.RB_Licence.Class = "RibbonBarButtonElement"
        Me.RB_Licence.Image = CType(resources.GetObject("RB_Licence.Image"), System.Drawing.Image)
        Me.RB_Licence.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_Licence.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RB_Licence.Name = "RB_Licence"
        Me.RB_Licence.Text = "unregistriert"
        Me.RB_Licence.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RB_Licence.ToolTipText = Nothing
        '
        'RadRibbonBarGroup1
        '
        Me.RadRibbonBarGroup1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RB_Help})
        Me.RadRibbonBarGroup1.Name = "RadRibbonBarGroup1"
        Me.RadRibbonBarGroup1.Text = "Hilfe"
        '
        'RB_Help
        '
        Me.RB_Help.Class = "RibbonBarButtonElement"
        Me.RB_Help.Image = CType(resources.GetObject("RB_Help.Image"), System.Drawing.Image)
        Me.RB_Help.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_Help.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RB_Help.Name = "RB_Help"
        Me.RB_Help.Text = "Hilfe"
        Me.RB_Help.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'RadRibbonBarCommandTab3
        '
        Me.RadRibbonBarCommandTab3.Alignment = System.Drawing.ContentAlignment.BottomLeft
        '
        '
        '
        Me.RadRibbonBarCommandTab3.ContentPanel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.RadRibbonBarCommandTab3.ContentPanel.CausesValidation = True
        Me.RadRibbonBarCommandTab3.ContentPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadRibbonBarCommandTab3.ContentPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadRibbonBarCommandTab3.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.RadRibbonBarCommandTab3.ContentPanel.Size = New System.Drawing.Size(200, 100)
        Me.RadRibbonBarCommandTab3.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadRibbonBarChunk5, Me.RGroup_Email, Me.RGroup_Docuware})
        Me.RadRibbonBarCommandTab3.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.RadRibbonBarCommandTab3.Name = "RadRibbonBarCommandTab3"
        Me.RadRibbonBarCommandTab3.StretchHorizontally = False
        Me.RadRibbonBarCommandTab3.Text = "History"
        '
        'RadRibbonBarChunk5
        '
        Me.RadRibbonBarChunk5.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RB_SaveFile})
        Me.RadRibbonBarChunk5.Name = "RadRibbonBarChunk5"
        Me.RadRibbonBarChunk5.Text = "Save screen"
        Me.RadRibbonBarChunk5.ToolTipText = Nothing
        '
        'RB_SaveFile
        '
        Me.RB_SaveFile.CanFocus = True
        Me.RB_SaveFile.Class = "RibbonBarButtonElement"
        Me.RB_SaveFile.Image = CType(resources.GetObject("RB_SaveFile.Image"), System.Drawing.Image)
        Me.RB_SaveFile.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_SaveFile.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RB_SaveFile.Name = "RB_SaveFile"
        Me.RB_SaveFile.Text = "Save"
        Me.RB_SaveFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RB_SaveFile.ToolTipText = Nothing
        '
        'RGroup_Email
        '
        Me.RGroup_Email.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RB_Email})
        Me.RGroup_Email.Name = "RGroup_Email"
        Me.RGroup_Email.Text = "Send"
        Me.RGroup_Email.ToolTipText = Nothing
        '
        'RB_Email
        '
        Me.RB_Email.CanFocus = True
        Me.RB_Email.Class = "RibbonBarButtonElement"
        Me.RB_Email.Image = CType(resources.GetObject("RB_Email.Image"), System.Drawing.Image)
        Me.RB_Email.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RB_Email.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RB_Email.Name = "RB_Email"
        Me.RB_Email.Text = "Email"
        Me.RB_Email.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RB_Email.ToolTipText = Nothing
        '
        'RGroup_Docuware
        '
        Me.RGroup_Docuware.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RButton_Docuware})
        Me.RGroup_Docuware.Name = "RGroup_Docuware"
        Me.RGroup_Docuware.Text = "Docuware"
        '
        'RButton_Docuware
        '
        Me.RButton_Docuware.Class = "RibbonBarButtonElement"
        Me.RButton_Docuware.Image = My.Resources.Resources.go_32x32
        Me.RButton_Docuware.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RButton_Docuware.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RButton_Docuware.Name = "RButton_Docuware"
        Me.RButton_Docuware.Text = "Docuware"
        Me.RButton_Docuware.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'RB_MinMax
        '
        Me.RB_MinMax.CanFocus = True
        Me.RB_MinMax.Class = "RibbonBarButtonElement"
        Me.RB_MinMax.MaxSize = New System.Drawing.Size(0, 18)
        Me.RB_MinMax.Name = "RB_MinMax"
        Me.RB_MinMax.Padding = New System.Windows.Forms.Padding(2, 1, 2, 2)
        Me.RB_MinMax.Text = "Minimize"
        Me.RB_MinMax.ToolTipText = Nothing
        Me.RB_MinMax.UseSystemSkin = CType(3, Telerik.WinControls.UseSystemSkinMode)
        Me.RB_MinMax.ZIndex = 1
        '
        'RadButtonElement2
        '
        Me.RadButtonElement2.CanFocus = True
        Me.RadButtonElement2.Class = "RibbonBarButtonElement"
        Me.RadButtonElement2.Image = CType(resources.GetObject("RadButtonElement2.Image"), System.Drawing.Image)
        Me.RadButtonElement2.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadButtonElement2.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RadButtonElement2.Name = "RadButtonElement2"
        Me.RadButtonElement2.Text = "Save"
        Me.RadButtonElement2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RadButtonElement2.ToolTipText = Nothing
        '
        'RadButtonElement3
        '
        Me.RadButtonElement3.CanFocus = True
        Me.RadButtonElement3.Class = "RibbonBarButtonElement"
        Me.RadButtonElement3.Image = CType(resources.GetObject("RadButtonElement3.Image"), System.Drawing.Image)
        Me.RadButtonElement3.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadButtonElement3.Margin = New System.Windows.Forms.Padding(2, 6, 2, 0)
        Me.RadButtonElement3.Name = "RadButtonElement3"
        Me.RadButtonElement3.Text = "Save"
        Me.RadButtonElement3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RadButtonElement3.ToolTipText = Nothing
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'ImagePrintDocument1
        '
        Me.ImagePrintDocument1.ScaleMode = CType(0, Atalasoft.Imaging.WinControls.PrintScaleMode)
        '
        'CamControl1
        '
        Me.CamControl1.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.CamControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CamControl1.Location = New System.Drawing.Point(0, 142)
        Me.CamControl1.Name = "CamControl1"
        Me.CamControl1.Size = New System.Drawing.Size(473, 497)
        Me.CamControl1.TabIndex = 30
        '
        'ScreenControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(473, 652)
        Me.ControlBox = False
        Me.Controls.Add(Me.CamControl1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label_Rotation)
        Me.Controls.Add(Me.RadRibbonBar_ControlCenter)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(481, 660)
        Me.Name = "ScreenControl"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Control Center"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        CType(Me.RadRibbonBar_ControlCenter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer_CaptureFocus As System.Windows.Forms.Timer
    Friend WithEvents RadRibbonBar_ControlCenter As Telerik.WinControls.UI.RadRibbonBar
    Friend WithEvents RadRibbonBarChunk1 As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents RB_Refresh As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RTB_AutoRefresh As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents RadRibbonBarChunk2 As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents RB_Navigation As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents TabItem1 As Telerik.WinControls.UI.TabItem
    Friend WithEvents RadRibbonBarButtonGroup1 As Telerik.WinControls.UI.RadRibbonBarButtonGroup
    Friend WithEvents RB_ZoomIn As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RB_ZoomOut As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadRibbonBarChunk4 As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents RTB_AutoZoom As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents TabItem2 As Telerik.WinControls.UI.TabItem
    Friend WithEvents TimerVolumeCtrl As System.Windows.Forms.Timer
    Friend WithEvents RadRibbonBarChunk3 As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents RB_Licence As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents TabItem3 As Telerik.WinControls.UI.TabItem
    Friend WithEvents FileView1 As LogicNP.FileViewControl.FileView
    Friend WithEvents RadRibbonBarChunk5 As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents RB_MinMax As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RB_SaveFile As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RB_Email As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RGroup_Email As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents TimerAutoRefresh As System.Windows.Forms.Timer
    Friend WithEvents RadRibbonBarChunk8 As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents RTB_Laser As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents RadButtonElement1 As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadRibbonBarChunk7 As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents RB_SaveScreen2 As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadButtonElement2 As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadButtonElement3 As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RadRibbonBarCommandTab1 As Telerik.WinControls.UI.RibbonTab
    Friend WithEvents RadRibbonBarCommandTab2 As Telerik.WinControls.UI.RibbonTab
    Friend WithEvents RadRibbonBarCommandTab3 As Telerik.WinControls.UI.RibbonTab
    Friend WithEvents RadThemeManager1 As Telerik.WinControls.RadThemeManager
    Friend WithEvents RGroup_Docuware As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents RButton_Docuware As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RTB_Light As Telerik.WinControls.UI.RadToggleButtonElement
    Friend WithEvents RadRibbonBarGroup1 As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents RB_Help As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RB_ToggleRotation As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents Label_Rotation As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RadRibbonBarGroup2 As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents RB_Help2 As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents RB_PrintScreen As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents ImagePrintDocument1 As Atalasoft.Imaging.WinControls.ImagePrintDocument
    Friend WithEvents CamControl1 As sceye_menucam2.CamControl

End Class

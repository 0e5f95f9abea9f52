<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("ListViewGroup", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("ListViewGroup", System.Windows.Forms.HorizontalAlignment.Left)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelProfile = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ProfilBearbeitenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfilZurücksetzenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button_MainHelp = New System.Windows.Forms.Button()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label_ProfileConfig = New System.Windows.Forms.Label()
        Me.GroupBox_Target = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.RB_Transfer_External = New System.Windows.Forms.RadioButton()
        Me.RB_Transfer_Printer = New System.Windows.Forms.RadioButton()
        Me.RB_Transfer_LinkTXT = New System.Windows.Forms.RadioButton()
        Me.RB_Transfer_Link = New System.Windows.Forms.RadioButton()
        Me.RB_Transfer_Bitmap = New System.Windows.Forms.RadioButton()
        Me.GroupBox_CamSettings = New System.Windows.Forms.GroupBox()
        Me.Label_CamSettings = New System.Windows.Forms.Label()
        Me.GroupBox_Profilename = New System.Windows.Forms.GroupBox()
        Me.TextBox_Profilename = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.Button_EditProfileHelp = New System.Windows.Forms.Button()
        Me.Button_CancelEditProfile = New System.Windows.Forms.Button()
        Me.Button_CloseEditProfile = New System.Windows.Forms.Button()
        Me.PanelEditProfile = New System.Windows.Forms.Panel()
        Me.PanelHotkeyConfig = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label_HotKeyConfig = New System.Windows.Forms.Label()
        Me.GroupBox_Group0 = New System.Windows.Forms.GroupBox()
        Me.TextBox_Hotkey_Group0 = New System.Windows.Forms.TextBox()
        Me.GroupBox_Group1 = New System.Windows.Forms.GroupBox()
        Me.TextBox_Hotkey_Group1 = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.Button_CancelHotkeyConfiguration = New System.Windows.Forms.Button()
        Me.Button_CloseHotkeyConfiguration = New System.Windows.Forms.Button()
        Me.Button_Help = New System.Windows.Forms.Button()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.WorkspaceViewer1 = New Atalasoft.Imaging.WinControls.WorkspaceViewer()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.ImagePrintDocument1 = New Atalasoft.Imaging.WinControls.ImagePrintDocument()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip3 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip4 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.CamControl1 = New sceye_menucam2.CamControl()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.PanelProfile.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.GroupBox_Target.SuspendLayout()
        Me.GroupBox_CamSettings.SuspendLayout()
        Me.GroupBox_Profilename.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.PanelEditProfile.SuspendLayout()
        Me.PanelHotkeyConfig.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.GroupBox_Group0.SuspendLayout()
        Me.GroupBox_Group1.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.CamControl1, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(318, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(351, 583)
        Me.TableLayoutPanel1.TabIndex = 7
        '
        'PanelProfile
        '
        Me.PanelProfile.Controls.Add(Me.TableLayoutPanel2)
        Me.PanelProfile.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelProfile.Location = New System.Drawing.Point(500, 0)
        Me.PanelProfile.Name = "PanelProfile"
        Me.PanelProfile.Size = New System.Drawing.Size(250, 583)
        Me.PanelProfile.TabIndex = 5
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.ListView1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Button_MainHelp, 0, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 57.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(250, 583)
        Me.TableLayoutPanel2.TabIndex = 4
        '
        'ListView1
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.ListView1, 2)
        Me.ListView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        ListViewGroup1.Header = "ListViewGroup"
        ListViewGroup1.Name = "ListViewGroup1"
        ListViewGroup2.Header = "ListViewGroup"
        ListViewGroup2.Name = "ListViewGroup2"
        Me.ListView1.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2})
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListView1.Location = New System.Drawing.Point(3, 3)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.OwnerDraw = True
        Me.ListView1.Size = New System.Drawing.Size(244, 520)
        Me.ListView1.TabIndex = 3
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProfilBearbeitenToolStripMenuItem, Me.ProfilZurücksetzenToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(176, 48)
        '
        'ProfilBearbeitenToolStripMenuItem
        '
        Me.ProfilBearbeitenToolStripMenuItem.Image = My.Resources.Resources.apps_16x16
        Me.ProfilBearbeitenToolStripMenuItem.Name = "ProfilBearbeitenToolStripMenuItem"
        Me.ProfilBearbeitenToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.ProfilBearbeitenToolStripMenuItem.Text = "Profil bearbeiten"
        '
        'ProfilZurücksetzenToolStripMenuItem
        '
        Me.ProfilZurücksetzenToolStripMenuItem.Image = My.Resources.Resources.close_16x161
        Me.ProfilZurücksetzenToolStripMenuItem.Name = "ProfilZurücksetzenToolStripMenuItem"
        Me.ProfilZurücksetzenToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.ProfilZurücksetzenToolStripMenuItem.Text = "Profil zurücksetzen"
        '
        'Button_MainHelp
        '
        Me.Button_MainHelp.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button_MainHelp.BackColor = System.Drawing.Color.LightGray
        Me.Button_MainHelp.BackgroundImage = My.Resources.Resources.about_32x321
        Me.Button_MainHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TableLayoutPanel2.SetColumnSpan(Me.Button_MainHelp, 2)
        Me.Button_MainHelp.Location = New System.Drawing.Point(107, 538)
        Me.Button_MainHelp.Margin = New System.Windows.Forms.Padding(0, 1, 3, 1)
        Me.Button_MainHelp.Name = "Button_MainHelp"
        Me.Button_MainHelp.Size = New System.Drawing.Size(32, 32)
        Me.Button_MainHelp.TabIndex = 4
        Me.ToolTip2.SetToolTip(Me.Button_MainHelp, "Profile bzw. Hotkey bearbeiten")
        Me.Button_MainHelp.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 54.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.Label_ProfileConfig, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox_Target, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox_CamSettings, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox_Profilename, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.TableLayoutPanel6, 0, 5)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 6
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.33333!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 26.66667!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 45.83333!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 57.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(250, 583)
        Me.TableLayoutPanel4.TabIndex = 5
        '
        'Label_ProfileConfig
        '
        Me.Label_ProfileConfig.AutoSize = True
        Me.Label_ProfileConfig.BackColor = System.Drawing.Color.LightGray
        Me.TableLayoutPanel4.SetColumnSpan(Me.Label_ProfileConfig, 2)
        Me.Label_ProfileConfig.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_ProfileConfig.Location = New System.Drawing.Point(3, 0)
        Me.Label_ProfileConfig.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label_ProfileConfig.Name = "Label_ProfileConfig"
        Me.Label_ProfileConfig.Size = New System.Drawing.Size(247, 20)
        Me.Label_ProfileConfig.TabIndex = 0
        Me.Label_ProfileConfig.Text = "Profil bearbeiten"
        Me.Label_ProfileConfig.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox_Target
        '
        Me.GroupBox_Target.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutPanel4.SetColumnSpan(Me.GroupBox_Target, 2)
        Me.GroupBox_Target.Controls.Add(Me.Button1)
        Me.GroupBox_Target.Controls.Add(Me.RB_Transfer_External)
        Me.GroupBox_Target.Controls.Add(Me.RB_Transfer_Printer)
        Me.GroupBox_Target.Controls.Add(Me.RB_Transfer_LinkTXT)
        Me.GroupBox_Target.Controls.Add(Me.RB_Transfer_Link)
        Me.GroupBox_Target.Controls.Add(Me.RB_Transfer_Bitmap)
        Me.GroupBox_Target.Location = New System.Drawing.Point(28, 250)
        Me.GroupBox_Target.Name = "GroupBox_Target"
        Me.GroupBox_Target.Size = New System.Drawing.Size(194, 172)
        Me.GroupBox_Target.TabIndex = 7
        Me.GroupBox_Target.TabStop = False
        Me.GroupBox_Target.Text = "Ziel"
        '
        'Button1
        '
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Button1.Image = My.Resources.Resources.open_16x16
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(40, 130)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 36)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "select file"
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button1.UseVisualStyleBackColor = True
        '
        'RB_Transfer_External
        '
        Me.RB_Transfer_External.AutoSize = True
        Me.RB_Transfer_External.Location = New System.Drawing.Point(19, 107)
        Me.RB_Transfer_External.Name = "RB_Transfer_External"
        Me.RB_Transfer_External.Size = New System.Drawing.Size(120, 17)
        Me.RB_Transfer_External.TabIndex = 4
        Me.RB_Transfer_External.TabStop = True
        Me.RB_Transfer_External.Text = "externe Anwendung"
        Me.RB_Transfer_External.UseVisualStyleBackColor = True
        '
        'RB_Transfer_Printer
        '
        Me.RB_Transfer_Printer.AutoSize = True
        Me.RB_Transfer_Printer.Location = New System.Drawing.Point(19, 85)
        Me.RB_Transfer_Printer.Name = "RB_Transfer_Printer"
        Me.RB_Transfer_Printer.Size = New System.Drawing.Size(63, 17)
        Me.RB_Transfer_Printer.TabIndex = 3
        Me.RB_Transfer_Printer.TabStop = True
        Me.RB_Transfer_Printer.Text = "Drucker"
        Me.RB_Transfer_Printer.UseVisualStyleBackColor = True
        '
        'RB_Transfer_LinkTXT
        '
        Me.RB_Transfer_LinkTXT.AutoSize = True
        Me.RB_Transfer_LinkTXT.Location = New System.Drawing.Point(19, 63)
        Me.RB_Transfer_LinkTXT.Name = "RB_Transfer_LinkTXT"
        Me.RB_Transfer_LinkTXT.Size = New System.Drawing.Size(112, 17)
        Me.RB_Transfer_LinkTXT.TabIndex = 2
        Me.RB_Transfer_LinkTXT.TabStop = True
        Me.RB_Transfer_LinkTXT.Text = "Pfad zur Datei (txt)"
        Me.RB_Transfer_LinkTXT.UseVisualStyleBackColor = True
        '
        'RB_Transfer_Link
        '
        Me.RB_Transfer_Link.AutoSize = True
        Me.RB_Transfer_Link.Location = New System.Drawing.Point(19, 41)
        Me.RB_Transfer_Link.Name = "RB_Transfer_Link"
        Me.RB_Transfer_Link.Size = New System.Drawing.Size(66, 17)
        Me.RB_Transfer_Link.TabIndex = 1
        Me.RB_Transfer_Link.TabStop = True
        Me.RB_Transfer_Link.Text = "als Datei"
        Me.RB_Transfer_Link.UseVisualStyleBackColor = True
        '
        'RB_Transfer_Bitmap
        '
        Me.RB_Transfer_Bitmap.AutoSize = True
        Me.RB_Transfer_Bitmap.Location = New System.Drawing.Point(19, 19)
        Me.RB_Transfer_Bitmap.Name = "RB_Transfer_Bitmap"
        Me.RB_Transfer_Bitmap.Size = New System.Drawing.Size(69, 17)
        Me.RB_Transfer_Bitmap.TabIndex = 0
        Me.RB_Transfer_Bitmap.TabStop = True
        Me.RB_Transfer_Bitmap.Text = "als Grafik"
        Me.RB_Transfer_Bitmap.UseVisualStyleBackColor = True
        '
        'GroupBox_CamSettings
        '
        Me.GroupBox_CamSettings.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutPanel4.SetColumnSpan(Me.GroupBox_CamSettings, 2)
        Me.GroupBox_CamSettings.Controls.Add(Me.Label_CamSettings)
        Me.GroupBox_CamSettings.Location = New System.Drawing.Point(28, 104)
        Me.GroupBox_CamSettings.Name = "GroupBox_CamSettings"
        Me.GroupBox_CamSettings.Size = New System.Drawing.Size(194, 100)
        Me.GroupBox_CamSettings.TabIndex = 8
        Me.GroupBox_CamSettings.TabStop = False
        Me.GroupBox_CamSettings.Text = "Kamera-Einstellungen"
        '
        'Label_CamSettings
        '
        Me.Label_CamSettings.Location = New System.Drawing.Point(9, 16)
        Me.Label_CamSettings.Name = "Label_CamSettings"
        Me.Label_CamSettings.Size = New System.Drawing.Size(179, 81)
        Me.Label_CamSettings.TabIndex = 3
        Me.Label_CamSettings.Text = "Label4"
        '
        'GroupBox_Profilename
        '
        Me.GroupBox_Profilename.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutPanel4.SetColumnSpan(Me.GroupBox_Profilename, 2)
        Me.GroupBox_Profilename.Controls.Add(Me.TextBox_Profilename)
        Me.GroupBox_Profilename.Location = New System.Drawing.Point(28, 28)
        Me.GroupBox_Profilename.Name = "GroupBox_Profilename"
        Me.GroupBox_Profilename.Size = New System.Drawing.Size(194, 51)
        Me.GroupBox_Profilename.TabIndex = 9
        Me.GroupBox_Profilename.TabStop = False
        Me.GroupBox_Profilename.Text = "Profil-Name:"
        '
        'TextBox_Profilename
        '
        Me.TextBox_Profilename.Location = New System.Drawing.Point(9, 19)
        Me.TextBox_Profilename.Name = "TextBox_Profilename"
        Me.TextBox_Profilename.Size = New System.Drawing.Size(179, 20)
        Me.TextBox_Profilename.TabIndex = 6
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutPanel6.ColumnCount = 4
        Me.TableLayoutPanel4.SetColumnSpan(Me.TableLayoutPanel6, 2)
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.Button_EditProfileHelp, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.Button_CancelEditProfile, 3, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.Button_CloseEditProfile, 2, 0)
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(55, 534)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(140, 38)
        Me.TableLayoutPanel6.TabIndex = 10
        '
        'Button_EditProfileHelp
        '
        Me.Button_EditProfileHelp.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button_EditProfileHelp.BackgroundImage = My.Resources.Resources.about_32x321
        Me.Button_EditProfileHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_EditProfileHelp.Location = New System.Drawing.Point(1, 3)
        Me.Button_EditProfileHelp.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_EditProfileHelp.Name = "Button_EditProfileHelp"
        Me.Button_EditProfileHelp.Size = New System.Drawing.Size(32, 32)
        Me.Button_EditProfileHelp.TabIndex = 4
        Me.Button_EditProfileHelp.UseVisualStyleBackColor = True
        '
        'Button_CancelEditProfile
        '
        Me.Button_CancelEditProfile.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button_CancelEditProfile.BackColor = System.Drawing.Color.LightGray
        Me.Button_CancelEditProfile.BackgroundImage = My.Resources.Resources.cancel_changes
        Me.Button_CancelEditProfile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_CancelEditProfile.Location = New System.Drawing.Point(106, 3)
        Me.Button_CancelEditProfile.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_CancelEditProfile.Name = "Button_CancelEditProfile"
        Me.Button_CancelEditProfile.Size = New System.Drawing.Size(32, 32)
        Me.Button_CancelEditProfile.TabIndex = 2
        Me.ToolTip4.SetToolTip(Me.Button_CancelEditProfile, "Konfiguration speichern und beenden")
        Me.Button_CancelEditProfile.UseVisualStyleBackColor = False
        '
        'Button_CloseEditProfile
        '
        Me.Button_CloseEditProfile.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button_CloseEditProfile.BackColor = System.Drawing.Color.LightGray
        Me.Button_CloseEditProfile.BackgroundImage = My.Resources.Resources.save_changes
        Me.Button_CloseEditProfile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_CloseEditProfile.Location = New System.Drawing.Point(71, 3)
        Me.Button_CloseEditProfile.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_CloseEditProfile.Name = "Button_CloseEditProfile"
        Me.Button_CloseEditProfile.Size = New System.Drawing.Size(32, 32)
        Me.Button_CloseEditProfile.TabIndex = 1
        Me.ToolTip4.SetToolTip(Me.Button_CloseEditProfile, "Konfiguration speichern und beenden")
        Me.Button_CloseEditProfile.UseVisualStyleBackColor = False
        '
        'PanelEditProfile
        '
        Me.PanelEditProfile.Controls.Add(Me.TableLayoutPanel4)
        Me.PanelEditProfile.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelEditProfile.Location = New System.Drawing.Point(250, 0)
        Me.PanelEditProfile.Name = "PanelEditProfile"
        Me.PanelEditProfile.Size = New System.Drawing.Size(250, 583)
        Me.PanelEditProfile.TabIndex = 8
        '
        'PanelHotkeyConfig
        '
        Me.PanelHotkeyConfig.Controls.Add(Me.TableLayoutPanel3)
        Me.PanelHotkeyConfig.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelHotkeyConfig.Location = New System.Drawing.Point(0, 0)
        Me.PanelHotkeyConfig.Name = "PanelHotkeyConfig"
        Me.PanelHotkeyConfig.Size = New System.Drawing.Size(250, 583)
        Me.PanelHotkeyConfig.TabIndex = 9
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 54.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label_HotKeyConfig, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.GroupBox_Group0, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.GroupBox_Group1, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.TableLayoutPanel7, 1, 6)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0, 0, 0, 20)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 7
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 35.29412!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 35.29412!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 29.41176!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 19.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 58.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(250, 583)
        Me.TableLayoutPanel3.TabIndex = 6
        '
        'Label_HotKeyConfig
        '
        Me.Label_HotKeyConfig.AutoSize = True
        Me.Label_HotKeyConfig.BackColor = System.Drawing.Color.LightGray
        Me.TableLayoutPanel3.SetColumnSpan(Me.Label_HotKeyConfig, 2)
        Me.Label_HotKeyConfig.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_HotKeyConfig.Location = New System.Drawing.Point(3, 0)
        Me.Label_HotKeyConfig.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label_HotKeyConfig.Name = "Label_HotKeyConfig"
        Me.Label_HotKeyConfig.Size = New System.Drawing.Size(247, 20)
        Me.Label_HotKeyConfig.TabIndex = 0
        Me.Label_HotKeyConfig.Text = "Hotkey konfigurieren"
        Me.Label_HotKeyConfig.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox_Group0
        '
        Me.TableLayoutPanel3.SetColumnSpan(Me.GroupBox_Group0, 2)
        Me.GroupBox_Group0.Controls.Add(Me.TextBox_Hotkey_Group0)
        Me.GroupBox_Group0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox_Group0.Location = New System.Drawing.Point(3, 73)
        Me.GroupBox_Group0.Name = "GroupBox_Group0"
        Me.GroupBox_Group0.Size = New System.Drawing.Size(244, 130)
        Me.GroupBox_Group0.TabIndex = 2
        Me.GroupBox_Group0.TabStop = False
        Me.GroupBox_Group0.Text = "Taste für direktes Copy && Paste festlegen"
        '
        'TextBox_Hotkey_Group0
        '
        Me.TextBox_Hotkey_Group0.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TextBox_Hotkey_Group0.Location = New System.Drawing.Point(5, 77)
        Me.TextBox_Hotkey_Group0.Name = "TextBox_Hotkey_Group0"
        Me.TextBox_Hotkey_Group0.Size = New System.Drawing.Size(176, 20)
        Me.TextBox_Hotkey_Group0.TabIndex = 0
        '
        'GroupBox_Group1
        '
        Me.TableLayoutPanel3.SetColumnSpan(Me.GroupBox_Group1, 2)
        Me.GroupBox_Group1.Controls.Add(Me.TextBox_Hotkey_Group1)
        Me.GroupBox_Group1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox_Group1.Location = New System.Drawing.Point(3, 259)
        Me.GroupBox_Group1.Name = "GroupBox_Group1"
        Me.GroupBox_Group1.Size = New System.Drawing.Size(244, 130)
        Me.GroupBox_Group1.TabIndex = 3
        Me.GroupBox_Group1.TabStop = False
        Me.GroupBox_Group1.Text = "Taste für indirektes Copy && Paste festlegen"
        '
        'TextBox_Hotkey_Group1
        '
        Me.TextBox_Hotkey_Group1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TextBox_Hotkey_Group1.Location = New System.Drawing.Point(5, 77)
        Me.TextBox_Hotkey_Group1.Name = "TextBox_Hotkey_Group1"
        Me.TextBox_Hotkey_Group1.Size = New System.Drawing.Size(176, 20)
        Me.TextBox_Hotkey_Group1.TabIndex = 0
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutPanel7.ColumnCount = 4
        Me.TableLayoutPanel3.SetColumnSpan(Me.TableLayoutPanel7, 1)
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.Button_CancelHotkeyConfiguration, 3, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.Button_CloseHotkeyConfiguration, 2, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.Button_Help, 0, 0)
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(55, 534)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 1
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(140, 38)
        Me.TableLayoutPanel7.TabIndex = 4
        '
        'Button_CancelHotkeyConfiguration
        '
        Me.Button_CancelHotkeyConfiguration.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button_CancelHotkeyConfiguration.BackColor = System.Drawing.Color.LightGray
        Me.Button_CancelHotkeyConfiguration.BackgroundImage = My.Resources.Resources.cancel_changes
        Me.Button_CancelHotkeyConfiguration.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_CancelHotkeyConfiguration.Location = New System.Drawing.Point(106, 3)
        Me.Button_CancelHotkeyConfiguration.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_CancelHotkeyConfiguration.Name = "Button_CancelHotkeyConfiguration"
        Me.Button_CancelHotkeyConfiguration.Size = New System.Drawing.Size(32, 32)
        Me.Button_CancelHotkeyConfiguration.TabIndex = 2
        Me.ToolTip4.SetToolTip(Me.Button_CancelHotkeyConfiguration, "Konfiguration speichern und beenden")
        Me.Button_CancelHotkeyConfiguration.UseVisualStyleBackColor = False
        '
        'Button_CloseHotkeyConfiguration
        '
        Me.Button_CloseHotkeyConfiguration.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button_CloseHotkeyConfiguration.BackColor = System.Drawing.Color.LightGray
        Me.Button_CloseHotkeyConfiguration.BackgroundImage = My.Resources.Resources.save_changes
        Me.Button_CloseHotkeyConfiguration.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_CloseHotkeyConfiguration.Location = New System.Drawing.Point(71, 3)
        Me.Button_CloseHotkeyConfiguration.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_CloseHotkeyConfiguration.Name = "Button_CloseHotkeyConfiguration"
        Me.Button_CloseHotkeyConfiguration.Size = New System.Drawing.Size(32, 32)
        Me.Button_CloseHotkeyConfiguration.TabIndex = 1
        Me.ToolTip4.SetToolTip(Me.Button_CloseHotkeyConfiguration, "Konfiguration speichern und beenden")
        Me.Button_CloseHotkeyConfiguration.UseVisualStyleBackColor = False
        '
        'Button_Help
        '
        Me.Button_Help.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button_Help.BackgroundImage = My.Resources.Resources.about_32x321
        Me.Button_Help.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Help.Location = New System.Drawing.Point(1, 3)
        Me.Button_Help.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Help.Name = "Button_Help"
        Me.Button_Help.Size = New System.Drawing.Size(32, 32)
        Me.Button_Help.TabIndex = 3
        Me.Button_Help.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel5.ColumnCount = 1
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 2
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(669, 603)
        Me.TableLayoutPanel5.TabIndex = 10
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightGray ' the background's grey: Mono leaves transparent labels and buttons below unpainted
        Me.Panel1.Controls.Add(Me.PanelProfile)
        Me.Panel1.Controls.Add(Me.PanelEditProfile)
        Me.Panel1.Controls.Add(Me.PanelHotkeyConfig)
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 20)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(669, 583)
        Me.Panel1.TabIndex = 0
        '
        'WorkspaceViewer1
        '
        Me.WorkspaceViewer1.AntialiasDisplay = Atalasoft.Imaging.WinControls.AntialiasDisplayMode.AlwaysOn
        Me.WorkspaceViewer1.DisplayProfile = Nothing
        Me.WorkspaceViewer1.Location = New System.Drawing.Point(0, 0)
        Me.WorkspaceViewer1.Magnifier.BackColor = System.Drawing.Color.White
        Me.WorkspaceViewer1.Magnifier.BorderColor = System.Drawing.Color.Black
        Me.WorkspaceViewer1.Magnifier.Size = New System.Drawing.Size(100, 100)
        Me.WorkspaceViewer1.Name = "WorkspaceViewer1"
        Me.WorkspaceViewer1.OutputProfile = Nothing
        Me.WorkspaceViewer1.Selection = Nothing
        Me.WorkspaceViewer1.Size = New System.Drawing.Size(240, 180)
        Me.WorkspaceViewer1.TabIndex = 0
        Me.WorkspaceViewer1.Text = "WorkspaceViewer1"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'ImagePrintDocument1
        '
        Me.ImagePrintDocument1.ScaleMode = Atalasoft.Imaging.WinControls.PrintScaleMode.Shrink
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        If Me.ImageList1.Images.Count = 0 Then Me.ImageList1.ImageSize = New System.Drawing.Size(32, 32) : For i As Integer = 0 To 5 : Me.ImageList1.Images.Add(CType(resources.GetObject("ImageList1.Image" & i), System.Drawing.Image)) : Next ' without a stream (none can be made off Windows) the pictures come one by one
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "image-transfer.png")
        Me.ImageList1.Images.SetKeyName(1, "paste_32x32.png")
        Me.ImageList1.Images.SetKeyName(2, "print.png")
        Me.ImageList1.Images.SetKeyName(3, "file-transfer.png")
        Me.ImageList1.Images.SetKeyName(4, "upload-transfer.png")
        Me.ImageList1.Images.SetKeyName(5, "apps_32x32.ico")
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'CamControl1
        '
        Me.CamControl1.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.CamControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CamControl1.Location = New System.Drawing.Point(3, 3)
        Me.CamControl1.Name = "CamControl1"
        Me.CamControl1.Size = New System.Drawing.Size(345, 577)
        Me.CamControl1.TabIndex = 11
        '
        'Form1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(669, 603)
        Me.Controls.Add(Me.TableLayoutPanel5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "sceye-RACE"
        Me.TopMost = True
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.PanelProfile.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.GroupBox_Target.ResumeLayout(False)
        Me.GroupBox_Target.PerformLayout()
        Me.GroupBox_CamSettings.ResumeLayout(False)
        Me.GroupBox_Profilename.ResumeLayout(False)
        Me.GroupBox_Profilename.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.PanelEditProfile.ResumeLayout(False)
        Me.PanelHotkeyConfig.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.GroupBox_Group0.ResumeLayout(False)
        Me.GroupBox_Group0.PerformLayout()
        Me.GroupBox_Group1.ResumeLayout(False)
        Me.GroupBox_Group1.PerformLayout()
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Button_MainHelp As System.Windows.Forms.Button
    Friend WithEvents PanelProfile As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label_ProfileConfig As System.Windows.Forms.Label
    Friend WithEvents Button_CloseEditProfile As System.Windows.Forms.Button
    Friend WithEvents Label_CamSettings As System.Windows.Forms.Label
    Friend WithEvents PanelEditProfile As System.Windows.Forms.Panel
    Friend WithEvents TextBox_Profilename As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox_Target As System.Windows.Forms.GroupBox
    Friend WithEvents RB_Transfer_Printer As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Transfer_LinkTXT As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Transfer_Link As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Transfer_Bitmap As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox_CamSettings As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_Profilename As System.Windows.Forms.GroupBox
    Friend WithEvents PanelHotkeyConfig As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label_HotKeyConfig As System.Windows.Forms.Label
    Friend WithEvents Button_CloseHotkeyConfiguration As System.Windows.Forms.Button
    Friend WithEvents GroupBox_Group0 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox_Hotkey_Group0 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox_Group1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox_Hotkey_Group1 As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents WorkspaceViewer1 As Atalasoft.Imaging.WinControls.WorkspaceViewer
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents ImagePrintDocument1 As Atalasoft.Imaging.WinControls.ImagePrintDocument
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip3 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip4 As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ProfilZurücksetzenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button_CancelEditProfile As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Button_CancelHotkeyConfiguration As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents RB_Transfer_External As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button_Help As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Button_EditProfileHelp As System.Windows.Forms.Button
    Friend WithEvents ProfilBearbeitenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CamControl1 As sceye_menucam2.CamControl

End Class

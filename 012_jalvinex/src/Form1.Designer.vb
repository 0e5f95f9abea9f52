<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.TabItem1 = New Telerik.WinControls.UI.TabItem
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.BitmapViewer1 = New Atalasoft.Imaging.WinControls.BitmapViewer
        Me.RadRibbonBar = New Telerik.WinControls.UI.RadRibbonBar
        Me.RibbonTab1 = New Telerik.WinControls.UI.RibbonTab
        Me.RadMenuItem1 = New Telerik.WinControls.UI.RadMenuItem
        Me.Demolabel = New System.Windows.Forms.Label
        Me.RadThemeManager1 = New Telerik.WinControls.RadThemeManager
        Me.Panel1 = New System.Windows.Forms.Panel
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadRibbonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabItem1
        '
        Me.TabItem1.CanFocus = True
        Me.TabItem1.Class = "TabItem"
        '
        'TabItem1.ContentPanel
        '
        Me.TabItem1.ContentPanel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TabItem1.ContentPanel.CausesValidation = True
        Me.TabItem1.ContentPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabItem1.ContentPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TabItem1.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.TabItem1.ContentPanel.Size = New System.Drawing.Size(200, 100)
        Me.TabItem1.IsSelected = True
        Me.TabItem1.Name = "TabItem1"
        Me.TabItem1.Text = "start"
        Me.TabItem1.ToolTipText = Nothing
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(655, 625)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'BitmapViewer1
        '
        Me.BitmapViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BitmapViewer1.Location = New System.Drawing.Point(0, 142)
        Me.BitmapViewer1.Magnifier.BackColor = System.Drawing.Color.White
        Me.BitmapViewer1.Magnifier.BorderColor = System.Drawing.Color.Black
        Me.BitmapViewer1.Magnifier.Size = New System.Drawing.Size(100, 100)
        Me.BitmapViewer1.Name = "BitmapViewer1"
        Me.BitmapViewer1.Selection = Nothing
        Me.BitmapViewer1.Size = New System.Drawing.Size(655, 483)
        Me.BitmapViewer1.TabIndex = 2
        Me.BitmapViewer1.Text = "BitmapViewer1"
        '
        'RadRibbonBar
        '
        Me.RadRibbonBar.AutoSize = True
        Me.RadRibbonBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.RadRibbonBar.CommandTabs.AddRange(New Telerik.WinControls.RadItem() {Me.RibbonTab1})
        Me.RadRibbonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadRibbonBar.EnableKeyMap = True
        Me.RadRibbonBar.ExitButton.Text = "Exit"
        Me.RadRibbonBar.ExitButton.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        Me.RadRibbonBar.Location = New System.Drawing.Point(0, 0)
        Me.RadRibbonBar.Name = "RadRibbonBar"
        Me.RadRibbonBar.OptionsButton.Text = "Options"
        Me.RadRibbonBar.OptionsButton.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        Me.RadRibbonBar.QuickAccessToolBarHeight = 20
        Me.RadRibbonBar.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren
        Me.RadRibbonBar.RootElement.ToolTipText = Nothing
        Me.RadRibbonBar.Size = New System.Drawing.Size(655, 142)
        Me.RadRibbonBar.StartButtonImage = CType(resources.GetObject("RadRibbonBar.StartButtonImage"), System.Drawing.Image)
        Me.RadRibbonBar.StartMenuItems.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItem1})
        Me.RadRibbonBar.StartMenuWidth = 100
        Me.RadRibbonBar.TabIndex = 3
        Me.RadRibbonBar.Text = "landator-Presenter 5th"
        Me.RadRibbonBar.ThemeName = "landator3rd"
        '
        'RibbonTab1
        '
        Me.RibbonTab1.Alignment = System.Drawing.ContentAlignment.BottomLeft
        '
        'RibbonTab1.ContentPanel
        '
        Me.RibbonTab1.ContentPanel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.RibbonTab1.ContentPanel.CausesValidation = True
        Me.RibbonTab1.ContentPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RibbonTab1.ContentPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RibbonTab1.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.RibbonTab1.ContentPanel.Size = New System.Drawing.Size(200, 100)
        Me.RibbonTab1.IsSelected = True
        Me.RibbonTab1.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.RibbonTab1.Name = "RibbonTab1"
        Me.RibbonTab1.StretchHorizontally = False
        Me.RibbonTab1.Text = "start"
        Me.RibbonTab1.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        '
        'RadMenuItem1
        '
        Me.RadMenuItem1.Image = CType(resources.GetObject("RadMenuItem1.Image"), System.Drawing.Image)
        Me.RadMenuItem1.Name = "RadMenuItem1"
        Me.RadMenuItem1.ShowArrow = False
        Me.RadMenuItem1.Text = "Close"
        Me.RadMenuItem1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.RadMenuItem1.ToolTipText = Nothing
        '
        'Demolabel
        '
        Me.Demolabel.BackColor = System.Drawing.Color.Transparent
        Me.Demolabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Demolabel.Location = New System.Drawing.Point(225, 383)
        Me.Demolabel.Name = "Demolabel"
        Me.Demolabel.Size = New System.Drawing.Size(172, 55)
        Me.Demolabel.TabIndex = 4
        Me.Demolabel.Text = "DEMO"
        Me.Demolabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(12, 148)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(631, 465)
        Me.Panel1.TabIndex = 5
        Me.Panel1.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(655, 625)
        Me.Controls.Add(Me.Demolabel)
        Me.Controls.Add(Me.BitmapViewer1)
        Me.Controls.Add(Me.RadRibbonBar)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Form1"
        Me.Text = "landator-Presenter 5th"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadRibbonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents BitmapViewer1 As Atalasoft.Imaging.WinControls.BitmapViewer
    Friend WithEvents RadRibbonBar As Telerik.WinControls.UI.RadRibbonBar
    Friend WithEvents TabItem1 As Telerik.WinControls.UI.TabItem
    Friend WithEvents RadMenuItem1 As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents Demolabel As System.Windows.Forms.Label
    Friend WithEvents RadThemeManager1 As Telerik.WinControls.RadThemeManager
    Friend WithEvents RibbonTab1 As Telerik.WinControls.UI.RibbonTab
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

End Class

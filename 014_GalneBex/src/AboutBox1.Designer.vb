<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutBox1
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
    Friend WithEvents TableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents LabelProductName As System.Windows.Forms.Label
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
    Friend WithEvents LabelCompanyName As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents LabelCopyright As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutBox1))
        Me.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox
        Me.LabelProductName = New System.Windows.Forms.Label
        Me.LabelVersion = New System.Windows.Forms.Label
        Me.LabelCopyright = New System.Windows.Forms.Label
        Me.LabelCompanyName = New System.Windows.Forms.Label
        Me.LabelSerial = New System.Windows.Forms.Label
        Me.LabelMemory = New System.Windows.Forms.Label
        Me.LabelOS = New System.Windows.Forms.Label
        Me.LabelText_Memory = New System.Windows.Forms.Label
        Me.LabelText_OS = New System.Windows.Forms.Label
        Me.LabelFirmware = New System.Windows.Forms.Label
        Me.LabelText_Firmware = New System.Windows.Forms.Label
        Me.LabelText_Serial = New System.Windows.Forms.LinkLabel
        Me.OKButton = New System.Windows.Forms.Button
        Me.LinkLabel_OnlineHelp = New System.Windows.Forms.LinkLabel
        Me.TableLayoutPanel.SuspendLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel
        '
        Me.TableLayoutPanel.ColumnCount = 3
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 52.58525!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 168.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 47.41475!))
        Me.TableLayoutPanel.Controls.Add(Me.LogoPictureBox, 0, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LabelProductName, 1, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LabelVersion, 1, 1)
        Me.TableLayoutPanel.Controls.Add(Me.LabelCopyright, 1, 2)
        Me.TableLayoutPanel.Controls.Add(Me.LabelCompanyName, 1, 3)
        Me.TableLayoutPanel.Controls.Add(Me.LabelSerial, 1, 5)
        Me.TableLayoutPanel.Controls.Add(Me.LabelMemory, 1, 7)
        Me.TableLayoutPanel.Controls.Add(Me.LabelOS, 1, 8)
        Me.TableLayoutPanel.Controls.Add(Me.LabelText_Memory, 2, 7)
        Me.TableLayoutPanel.Controls.Add(Me.LabelText_OS, 2, 8)
        Me.TableLayoutPanel.Controls.Add(Me.LabelFirmware, 1, 6)
        Me.TableLayoutPanel.Controls.Add(Me.LabelText_Firmware, 2, 6)
        Me.TableLayoutPanel.Controls.Add(Me.LabelText_Serial, 2, 5)
        Me.TableLayoutPanel.Controls.Add(Me.OKButton, 2, 10)
        Me.TableLayoutPanel.Controls.Add(Me.LinkLabel_OnlineHelp, 1, 10)
        Me.TableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel.Location = New System.Drawing.Point(9, 9)
        Me.TableLayoutPanel.Name = "TableLayoutPanel"
        Me.TableLayoutPanel.RowCount = 11
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel.Size = New System.Drawing.Size(617, 319)
        Me.TableLayoutPanel.TabIndex = 0
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LogoPictureBox.Image = CType(resources.GetObject("LogoPictureBox.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(3, 3)
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.TableLayoutPanel.SetRowSpan(Me.LogoPictureBox, 11)
        Me.LogoPictureBox.Size = New System.Drawing.Size(230, 313)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.LogoPictureBox.TabIndex = 0
        Me.LogoPictureBox.TabStop = False
        '
        'LabelProductName
        '
        Me.TableLayoutPanel.SetColumnSpan(Me.LabelProductName, 2)
        Me.LabelProductName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelProductName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelProductName.Location = New System.Drawing.Point(242, 0)
        Me.LabelProductName.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.LabelProductName.MaximumSize = New System.Drawing.Size(0, 17)
        Me.LabelProductName.Name = "LabelProductName"
        Me.LabelProductName.Size = New System.Drawing.Size(372, 17)
        Me.LabelProductName.TabIndex = 0
        Me.LabelProductName.Text = "galneBex"
        Me.LabelProductName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelVersion
        '
        Me.TableLayoutPanel.SetColumnSpan(Me.LabelVersion, 2)
        Me.LabelVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelVersion.Location = New System.Drawing.Point(242, 32)
        Me.LabelVersion.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.LabelVersion.MaximumSize = New System.Drawing.Size(0, 17)
        Me.LabelVersion.Name = "LabelVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(372, 17)
        Me.LabelVersion.TabIndex = 0
        Me.LabelVersion.Text = "Version"
        Me.LabelVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelCopyright
        '
        Me.TableLayoutPanel.SetColumnSpan(Me.LabelCopyright, 2)
        Me.LabelCopyright.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelCopyright.Location = New System.Drawing.Point(242, 64)
        Me.LabelCopyright.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.LabelCopyright.MaximumSize = New System.Drawing.Size(0, 17)
        Me.LabelCopyright.Name = "LabelCopyright"
        Me.LabelCopyright.Size = New System.Drawing.Size(372, 17)
        Me.LabelCopyright.TabIndex = 0
        Me.LabelCopyright.Text = "Copyright"
        Me.LabelCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelCompanyName
        '
        Me.TableLayoutPanel.SetColumnSpan(Me.LabelCompanyName, 2)
        Me.LabelCompanyName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelCompanyName.Location = New System.Drawing.Point(242, 96)
        Me.LabelCompanyName.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.LabelCompanyName.MaximumSize = New System.Drawing.Size(0, 17)
        Me.LabelCompanyName.Name = "LabelCompanyName"
        Me.LabelCompanyName.Size = New System.Drawing.Size(372, 17)
        Me.LabelCompanyName.TabIndex = 0
        Me.LabelCompanyName.Text = "Firmenname"
        Me.LabelCompanyName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelSerial
        '
        Me.LabelSerial.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelSerial.AutoSize = True
        Me.LabelSerial.Location = New System.Drawing.Point(239, 176)
        Me.LabelSerial.Name = "LabelSerial"
        Me.LabelSerial.Size = New System.Drawing.Size(162, 13)
        Me.LabelSerial.TabIndex = 1
        Me.LabelSerial.Text = "Sceye serial number:"
        '
        'LabelMemory
        '
        Me.LabelMemory.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelMemory.AutoSize = True
        Me.LabelMemory.Location = New System.Drawing.Point(239, 228)
        Me.LabelMemory.Name = "LabelMemory"
        Me.LabelMemory.Size = New System.Drawing.Size(162, 13)
        Me.LabelMemory.TabIndex = 2
        Me.LabelMemory.Text = "Available memory:"
        '
        'LabelOS
        '
        Me.LabelOS.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelOS.AutoSize = True
        Me.LabelOS.Location = New System.Drawing.Point(239, 254)
        Me.LabelOS.Name = "LabelOS"
        Me.LabelOS.Size = New System.Drawing.Size(162, 13)
        Me.LabelOS.TabIndex = 3
        Me.LabelOS.Text = "Operating system:"
        '
        'LabelText_Memory
        '
        Me.LabelText_Memory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelText_Memory.Location = New System.Drawing.Point(407, 222)
        Me.LabelText_Memory.Name = "LabelText_Memory"
        Me.LabelText_Memory.Size = New System.Drawing.Size(207, 26)
        Me.LabelText_Memory.TabIndex = 5
        Me.LabelText_Memory.Text = "Label2"
        Me.LabelText_Memory.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelText_OS
        '
        Me.LabelText_OS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelText_OS.Location = New System.Drawing.Point(407, 248)
        Me.LabelText_OS.Name = "LabelText_OS"
        Me.LabelText_OS.Size = New System.Drawing.Size(207, 26)
        Me.LabelText_OS.TabIndex = 6
        Me.LabelText_OS.Text = "Label3"
        Me.LabelText_OS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelFirmware
        '
        Me.LabelFirmware.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelFirmware.AutoSize = True
        Me.LabelFirmware.Location = New System.Drawing.Point(239, 202)
        Me.LabelFirmware.Name = "LabelFirmware"
        Me.LabelFirmware.Size = New System.Drawing.Size(162, 13)
        Me.LabelFirmware.TabIndex = 7
        Me.LabelFirmware.Text = "Sceye firmware version:"
        '
        'LabelText_Firmware
        '
        Me.LabelText_Firmware.AutoSize = True
        Me.LabelText_Firmware.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelText_Firmware.Location = New System.Drawing.Point(407, 196)
        Me.LabelText_Firmware.Name = "LabelText_Firmware"
        Me.LabelText_Firmware.Size = New System.Drawing.Size(207, 26)
        Me.LabelText_Firmware.TabIndex = 8
        Me.LabelText_Firmware.Text = "Label1"
        Me.LabelText_Firmware.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelText_Serial
        '
        Me.LabelText_Serial.AutoSize = True
        Me.LabelText_Serial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelText_Serial.Location = New System.Drawing.Point(407, 170)
        Me.LabelText_Serial.Name = "LabelText_Serial"
        Me.LabelText_Serial.Size = New System.Drawing.Size(207, 26)
        Me.LabelText_Serial.TabIndex = 9
        Me.LabelText_Serial.TabStop = True
        Me.LabelText_Serial.Text = "LinkLabel1"
        Me.LabelText_Serial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OKButton.Location = New System.Drawing.Point(504, 291)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(110, 25)
        Me.OKButton.TabIndex = 0
        Me.OKButton.Text = "&OK"
        '
        'LinkLabel_OnlineHelp
        '
        Me.LinkLabel_OnlineHelp.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LinkLabel_OnlineHelp.AutoSize = True
        Me.LinkLabel_OnlineHelp.Location = New System.Drawing.Point(290, 295)
        Me.LinkLabel_OnlineHelp.Name = "LinkLabel_OnlineHelp"
        Me.LinkLabel_OnlineHelp.Size = New System.Drawing.Size(60, 13)
        Me.LinkLabel_OnlineHelp.TabIndex = 10
        Me.LinkLabel_OnlineHelp.TabStop = True
        Me.LinkLabel_OnlineHelp.Text = "Online help"
        '
        'AboutBox1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.OKButton
        Me.ClientSize = New System.Drawing.Size(635, 337)
        Me.Controls.Add(Me.TableLayoutPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutBox1"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About galneBex"
        Me.TableLayoutPanel.ResumeLayout(False)
        Me.TableLayoutPanel.PerformLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelSerial As System.Windows.Forms.Label
    Friend WithEvents LabelMemory As System.Windows.Forms.Label
    Friend WithEvents LabelOS As System.Windows.Forms.Label
    Friend WithEvents LabelText_Memory As System.Windows.Forms.Label
    Friend WithEvents LabelText_OS As System.Windows.Forms.Label
    Friend WithEvents LabelFirmware As System.Windows.Forms.Label
    Friend WithEvents LabelText_Firmware As System.Windows.Forms.Label
    Friend WithEvents LabelText_Serial As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel_OnlineHelp As System.Windows.Forms.LinkLabel

End Class

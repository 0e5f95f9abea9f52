<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSoftwareSettings
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox_PowerFrequency = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.GroupBox_OCR_Language = New System.Windows.Forms.GroupBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.RB_FastMode_on = New System.Windows.Forms.RadioButton
        Me.RB_FastMode_off = New System.Windows.Forms.RadioButton
        Me.ComboBox_OCR_Language = New System.Windows.Forms.ComboBox
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.Label1 = New System.Windows.Forms.Label
        Me.CheckBox_ZoomCamera = New System.Windows.Forms.CheckBox
        Me.Button_UpdateLanguage = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Controls.Add(Me.Button1)
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(514, 52)
        Me.GroupBox2.Text = "Archive folder"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(10, 20)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(440, 20)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(456, 18)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(48, 24)
        Me.Button1.Text = "..."
        Me.GroupBox3.Controls.Add(Me.CheckBox1)
        Me.GroupBox3.Controls.Add(Me.CheckBox2)
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(12, 72)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(250, 70)
        Me.GroupBox3.Text = "Save document"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(10, 20)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(230, 20)
        Me.CheckBox1.Text = "Close document after saving"
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(10, 42)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(230, 20)
        Me.CheckBox2.Text = "Close document after PDF export"
        Me.GroupBox_PowerFrequency.Controls.Add(Me.RadioButton3)
        Me.GroupBox_PowerFrequency.Controls.Add(Me.RadioButton4)
        '
        'GroupBox_PowerFrequency
        '
        Me.GroupBox_PowerFrequency.Location = New System.Drawing.Point(276, 72)
        Me.GroupBox_PowerFrequency.Name = "GroupBox_PowerFrequency"
        Me.GroupBox_PowerFrequency.Size = New System.Drawing.Size(250, 70)
        Me.GroupBox_PowerFrequency.Text = "Power frequency"
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(10, 20)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(230, 20)
        Me.RadioButton3.Text = "50 Hz"
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(10, 42)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(230, 20)
        Me.RadioButton4.Text = "60 Hz"
        Me.GroupBox4.Controls.Add(Me.RadioButton1)
        Me.GroupBox4.Controls.Add(Me.RadioButton2)
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(12, 150)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(250, 70)
        Me.GroupBox4.Text = "Compression"
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(10, 20)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(230, 20)
        Me.RadioButton1.Text = "JPEG"
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(10, 42)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(230, 20)
        Me.RadioButton2.Text = "LZW"
        Me.GroupBox5.Controls.Add(Me.RadioButton5)
        Me.GroupBox5.Controls.Add(Me.RadioButton6)
        '
        'GroupBox5
        '
        Me.GroupBox5.Location = New System.Drawing.Point(276, 150)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(250, 70)
        Me.GroupBox5.Text = "File extension"
        '
        'RadioButton5
        '
        Me.RadioButton5.Location = New System.Drawing.Point(10, 20)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(230, 20)
        Me.RadioButton5.Text = ".tiff"
        '
        'RadioButton6
        '
        Me.RadioButton6.Location = New System.Drawing.Point(10, 42)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(230, 20)
        Me.RadioButton6.Text = ".tif"
        Me.GroupBox6.Controls.Add(Me.RB_FastMode_on)
        Me.GroupBox6.Controls.Add(Me.RB_FastMode_off)
        '
        'GroupBox6
        '
        Me.GroupBox6.Location = New System.Drawing.Point(12, 228)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(250, 70)
        Me.GroupBox6.Text = "Fast mode"
        '
        'RB_FastMode_on
        '
        Me.RB_FastMode_on.Location = New System.Drawing.Point(10, 20)
        Me.RB_FastMode_on.Name = "RB_FastMode_on"
        Me.RB_FastMode_on.Size = New System.Drawing.Size(230, 20)
        Me.RB_FastMode_on.Text = "on"
        '
        'RB_FastMode_off
        '
        Me.RB_FastMode_off.Location = New System.Drawing.Point(10, 42)
        Me.RB_FastMode_off.Name = "RB_FastMode_off"
        Me.RB_FastMode_off.Size = New System.Drawing.Size(230, 20)
        Me.RB_FastMode_off.Text = "off"
        Me.GroupBox_OCR_Language.Controls.Add(Me.ComboBox_OCR_Language)
        '
        'GroupBox_OCR_Language
        '
        Me.GroupBox_OCR_Language.Location = New System.Drawing.Point(276, 228)
        Me.GroupBox_OCR_Language.Name = "GroupBox_OCR_Language"
        Me.GroupBox_OCR_Language.Size = New System.Drawing.Size(250, 70)
        Me.GroupBox_OCR_Language.Text = "OCR language (PDFPlus)"
        '
        'ComboBox_OCR_Language
        '
        Me.ComboBox_OCR_Language.Location = New System.Drawing.Point(10, 26)
        Me.ComboBox_OCR_Language.Name = "ComboBox_OCR_Language"
        Me.ComboBox_OCR_Language.Size = New System.Drawing.Size(230, 21)
        Me.ComboBox_OCR_Language.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GroupBox7.Controls.Add(Me.TrackBar1)
        Me.GroupBox7.Controls.Add(Me.Label1)
        '
        'GroupBox7
        '
        Me.GroupBox7.Location = New System.Drawing.Point(12, 306)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(514, 70)
        Me.GroupBox7.Text = "Time interval for time scan"
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(10, 18)
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(360, 45)
        Me.TrackBar1.Maximum = 140
        Me.TrackBar1.TickFrequency = 5
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(380, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(124, 20)
        '
        'CheckBox_ZoomCamera
        '
        Me.CheckBox_ZoomCamera.Location = New System.Drawing.Point(12, 388)
        Me.CheckBox_ZoomCamera.Name = "CheckBox_ZoomCamera"
        Me.CheckBox_ZoomCamera.Size = New System.Drawing.Size(150, 26)
        Me.CheckBox_ZoomCamera.Text = "Enlarge camera view"
        Me.CheckBox_ZoomCamera.Appearance = System.Windows.Forms.Appearance.Button
        '
        'Button_UpdateLanguage
        '
        Me.Button_UpdateLanguage.Location = New System.Drawing.Point(168, 388)
        Me.Button_UpdateLanguage.Name = "Button_UpdateLanguage"
        Me.Button_UpdateLanguage.Size = New System.Drawing.Size(150, 26)
        Me.Button_UpdateLanguage.Text = "Update language file"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(370, 388)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 26)
        Me.Button3.Text = "OK"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(451, 388)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 26)
        Me.Button4.Text = "Cancel"
        '
        'FrmSoftwareSettings
        '
        Me.AcceptButton = Me.Button3
        Me.CancelButton = Me.Button4
        Me.ClientSize = New System.Drawing.Size(540, 426)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox_PowerFrequency)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox_OCR_Language)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.CheckBox_ZoomCamera)
        Me.Controls.Add(Me.Button_UpdateLanguage)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSoftwareSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Software settings"
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_PowerFrequency As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_OCR_Language As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_FastMode_on As System.Windows.Forms.RadioButton
    Friend WithEvents RB_FastMode_off As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox_OCR_Language As System.Windows.Forms.ComboBox
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_ZoomCamera As System.Windows.Forms.CheckBox
    Friend WithEvents Button_UpdateLanguage As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
End Class

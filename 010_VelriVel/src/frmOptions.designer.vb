<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1_Description = New System.Windows.Forms.Label()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1_TrackbarLowValue = New System.Windows.Forms.Label()
        Me.Label1_TrackbarHighValue = New System.Windows.Forms.Label()
        Me.Label2_Description = New System.Windows.Forms.Label()
        Me.TrackBar2 = New System.Windows.Forms.TrackBar()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2_TrackbarLowValue = New System.Windows.Forms.Label()
        Me.Label2_TrackbarHighValue = New System.Windows.Forms.Label()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.Button_Cancel = New System.Windows.Forms.Button()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RB_FastMode_off = New System.Windows.Forms.RadioButton()
        Me.RB_FastMode_on = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.RB_OCR_Lang9 = New System.Windows.Forms.RadioButton()
        Me.RB_OCR_Lang8 = New System.Windows.Forms.RadioButton()
        Me.RB_OCR_Lang7 = New System.Windows.Forms.RadioButton()
        Me.RB_OCR_Lang1 = New System.Windows.Forms.RadioButton()
        Me.RB_OCR_Lang6 = New System.Windows.Forms.RadioButton()
        Me.RB_OCR_Lang2 = New System.Windows.Forms.RadioButton()
        Me.RB_OCR_Lang5 = New System.Windows.Forms.RadioButton()
        Me.RB_OCR_Lang3 = New System.Windows.Forms.RadioButton()
        Me.RB_OCR_Lang4 = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label1_Description, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TrackBar1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2_Description, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.TrackBar2, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel4, 0, 6)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 7
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(470, 291)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Label1_Description
        '
        Me.Label1_Description.AutoSize = True
        Me.Label1_Description.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1_Description.Location = New System.Drawing.Point(30, 10)
        Me.Label1_Description.Margin = New System.Windows.Forms.Padding(30, 10, 30, 10)
        Me.Label1_Description.Name = "Label1_Description"
        Me.Label1_Description.Size = New System.Drawing.Size(410, 21)
        Me.Label1_Description.TabIndex = 0
        Me.Label1_Description.Text = "Label1"
        '
        'TrackBar1
        '
        Me.TrackBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TrackBar1.Location = New System.Drawing.Point(20, 44)
        Me.TrackBar1.Margin = New System.Windows.Forms.Padding(20, 3, 20, 3)
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(430, 35)
        Me.TrackBar1.TabIndex = 1
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label1_TrackbarLowValue, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1_TrackbarHighValue, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 85)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(464, 35)
        Me.TableLayoutPanel2.TabIndex = 2
        '
        'Label1_TrackbarLowValue
        '
        Me.Label1_TrackbarLowValue.AutoSize = True
        Me.Label1_TrackbarLowValue.Location = New System.Drawing.Point(10, 10)
        Me.Label1_TrackbarLowValue.Margin = New System.Windows.Forms.Padding(10)
        Me.Label1_TrackbarLowValue.Name = "Label1_TrackbarLowValue"
        Me.Label1_TrackbarLowValue.Size = New System.Drawing.Size(39, 13)
        Me.Label1_TrackbarLowValue.TabIndex = 0
        Me.Label1_TrackbarLowValue.Text = "Label2"
        '
        'Label1_TrackbarHighValue
        '
        Me.Label1_TrackbarHighValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1_TrackbarHighValue.AutoSize = True
        Me.Label1_TrackbarHighValue.Location = New System.Drawing.Point(415, 10)
        Me.Label1_TrackbarHighValue.Margin = New System.Windows.Forms.Padding(10)
        Me.Label1_TrackbarHighValue.Name = "Label1_TrackbarHighValue"
        Me.Label1_TrackbarHighValue.Size = New System.Drawing.Size(39, 13)
        Me.Label1_TrackbarHighValue.TabIndex = 1
        Me.Label1_TrackbarHighValue.Text = "Label3"
        '
        'Label2_Description
        '
        Me.Label2_Description.AutoSize = True
        Me.Label2_Description.Location = New System.Drawing.Point(30, 173)
        Me.Label2_Description.Margin = New System.Windows.Forms.Padding(30, 10, 30, 10)
        Me.Label2_Description.Name = "Label2_Description"
        Me.Label2_Description.Size = New System.Drawing.Size(39, 13)
        Me.Label2_Description.TabIndex = 4
        Me.Label2_Description.Text = "Label1"
        '
        'TrackBar2
        '
        Me.TrackBar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TrackBar2.Location = New System.Drawing.Point(20, 207)
        Me.TrackBar2.Margin = New System.Windows.Forms.Padding(20, 3, 20, 3)
        Me.TrackBar2.Name = "TrackBar2"
        Me.TrackBar2.Size = New System.Drawing.Size(430, 35)
        Me.TrackBar2.TabIndex = 5
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.Label2_TrackbarLowValue, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label2_TrackbarHighValue, 1, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 248)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(464, 40)
        Me.TableLayoutPanel4.TabIndex = 6
        '
        'Label2_TrackbarLowValue
        '
        Me.Label2_TrackbarLowValue.AutoSize = True
        Me.Label2_TrackbarLowValue.Location = New System.Drawing.Point(10, 10)
        Me.Label2_TrackbarLowValue.Margin = New System.Windows.Forms.Padding(10)
        Me.Label2_TrackbarLowValue.Name = "Label2_TrackbarLowValue"
        Me.Label2_TrackbarLowValue.Size = New System.Drawing.Size(39, 13)
        Me.Label2_TrackbarLowValue.TabIndex = 0
        Me.Label2_TrackbarLowValue.Text = "Label1"
        '
        'Label2_TrackbarHighValue
        '
        Me.Label2_TrackbarHighValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2_TrackbarHighValue.AutoSize = True
        Me.Label2_TrackbarHighValue.Location = New System.Drawing.Point(415, 10)
        Me.Label2_TrackbarHighValue.Margin = New System.Windows.Forms.Padding(10)
        Me.Label2_TrackbarHighValue.Name = "Label2_TrackbarHighValue"
        Me.Label2_TrackbarHighValue.Size = New System.Drawing.Size(39, 13)
        Me.Label2_TrackbarHighValue.TabIndex = 1
        Me.Label2_TrackbarHighValue.Text = "Label2"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel3.Controls.Add(Me.Button_OK, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Button_Cancel, 2, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 519)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(476, 44)
        Me.TableLayoutPanel3.TabIndex = 3
        '
        'Button_OK
        '
        Me.Button_OK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_OK.Location = New System.Drawing.Point(161, 3)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(152, 38)
        Me.Button_OK.TabIndex = 0
        Me.Button_OK.Text = "Button1"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'Button_Cancel
        '
        Me.Button_Cancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_Cancel.Location = New System.Drawing.Point(319, 3)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(154, 38)
        Me.Button_Cancel.TabIndex = 1
        Me.Button_Cancel.Text = "Button2"
        Me.Button_Cancel.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 1
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.GroupBox1, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.TableLayoutPanel3, 0, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.TableLayoutPanel6, 0, 1)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 3
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(482, 566)
        Me.TableLayoutPanel5.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(476, 310)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 2
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.GroupBox2, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.GroupBox3, 1, 0)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(3, 319)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(476, 194)
        Me.TableLayoutPanel6.TabIndex = 4
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RB_FastMode_off)
        Me.GroupBox2.Controls.Add(Me.RB_FastMode_on)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(232, 188)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "GroupBox2"
        '
        'RB_FastMode_off
        '
        Me.RB_FastMode_off.AutoSize = True
        Me.RB_FastMode_off.Location = New System.Drawing.Point(23, 64)
        Me.RB_FastMode_off.Name = "RB_FastMode_off"
        Me.RB_FastMode_off.Size = New System.Drawing.Size(90, 17)
        Me.RB_FastMode_off.TabIndex = 3
        Me.RB_FastMode_off.TabStop = True
        Me.RB_FastMode_off.Text = "RadioButton8"
        Me.RB_FastMode_off.UseVisualStyleBackColor = True
        '
        'RB_FastMode_on
        '
        Me.RB_FastMode_on.AutoSize = True
        Me.RB_FastMode_on.Location = New System.Drawing.Point(23, 31)
        Me.RB_FastMode_on.Name = "RB_FastMode_on"
        Me.RB_FastMode_on.Size = New System.Drawing.Size(90, 17)
        Me.RB_FastMode_on.TabIndex = 2
        Me.RB_FastMode_on.TabStop = True
        Me.RB_FastMode_on.Text = "RadioButton7"
        Me.RB_FastMode_on.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TableLayoutPanel7)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(241, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(232, 188)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "GroupBox3"
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 2
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.RB_OCR_Lang9, 1, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.RB_OCR_Lang8, 1, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.RB_OCR_Lang7, 1, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.RB_OCR_Lang1, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.RB_OCR_Lang6, 1, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.RB_OCR_Lang2, 0, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.RB_OCR_Lang5, 0, 4)
        Me.TableLayoutPanel7.Controls.Add(Me.RB_OCR_Lang3, 0, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.RB_OCR_Lang4, 0, 3)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 5
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(226, 169)
        Me.TableLayoutPanel7.TabIndex = 9
        '
        'RB_OCR_Lang9
        '
        Me.RB_OCR_Lang9.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RB_OCR_Lang9.AutoSize = True
        Me.RB_OCR_Lang9.Location = New System.Drawing.Point(116, 107)
        Me.RB_OCR_Lang9.Name = "RB_OCR_Lang9"
        Me.RB_OCR_Lang9.Size = New System.Drawing.Size(107, 17)
        Me.RB_OCR_Lang9.TabIndex = 11
        Me.RB_OCR_Lang9.TabStop = True
        Me.RB_OCR_Lang9.Text = "RadioButton7"
        Me.RB_OCR_Lang9.UseVisualStyleBackColor = True
        '
        'RB_OCR_Lang8
        '
        Me.RB_OCR_Lang8.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RB_OCR_Lang8.AutoSize = True
        Me.RB_OCR_Lang8.Location = New System.Drawing.Point(116, 74)
        Me.RB_OCR_Lang8.Name = "RB_OCR_Lang8"
        Me.RB_OCR_Lang8.Size = New System.Drawing.Size(107, 17)
        Me.RB_OCR_Lang8.TabIndex = 10
        Me.RB_OCR_Lang8.TabStop = True
        Me.RB_OCR_Lang8.Text = "RadioButton7"
        Me.RB_OCR_Lang8.UseVisualStyleBackColor = True
        '
        'RB_OCR_Lang7
        '
        Me.RB_OCR_Lang7.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RB_OCR_Lang7.AutoSize = True
        Me.RB_OCR_Lang7.Location = New System.Drawing.Point(116, 41)
        Me.RB_OCR_Lang7.Name = "RB_OCR_Lang7"
        Me.RB_OCR_Lang7.Size = New System.Drawing.Size(107, 17)
        Me.RB_OCR_Lang7.TabIndex = 9
        Me.RB_OCR_Lang7.TabStop = True
        Me.RB_OCR_Lang7.Text = "RadioButton7"
        Me.RB_OCR_Lang7.UseVisualStyleBackColor = True
        '
        'RB_OCR_Lang1
        '
        Me.RB_OCR_Lang1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RB_OCR_Lang1.AutoSize = True
        Me.RB_OCR_Lang1.Location = New System.Drawing.Point(3, 8)
        Me.RB_OCR_Lang1.Name = "RB_OCR_Lang1"
        Me.RB_OCR_Lang1.Size = New System.Drawing.Size(107, 17)
        Me.RB_OCR_Lang1.TabIndex = 3
        Me.RB_OCR_Lang1.TabStop = True
        Me.RB_OCR_Lang1.Text = "RadioButton7"
        Me.RB_OCR_Lang1.UseVisualStyleBackColor = True
        '
        'RB_OCR_Lang6
        '
        Me.RB_OCR_Lang6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RB_OCR_Lang6.AutoSize = True
        Me.RB_OCR_Lang6.Location = New System.Drawing.Point(116, 8)
        Me.RB_OCR_Lang6.Name = "RB_OCR_Lang6"
        Me.RB_OCR_Lang6.Size = New System.Drawing.Size(107, 17)
        Me.RB_OCR_Lang6.TabIndex = 8
        Me.RB_OCR_Lang6.TabStop = True
        Me.RB_OCR_Lang6.Text = "RadioButton7"
        Me.RB_OCR_Lang6.UseVisualStyleBackColor = True
        '
        'RB_OCR_Lang2
        '
        Me.RB_OCR_Lang2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RB_OCR_Lang2.AutoSize = True
        Me.RB_OCR_Lang2.Location = New System.Drawing.Point(3, 41)
        Me.RB_OCR_Lang2.Name = "RB_OCR_Lang2"
        Me.RB_OCR_Lang2.Size = New System.Drawing.Size(107, 17)
        Me.RB_OCR_Lang2.TabIndex = 4
        Me.RB_OCR_Lang2.TabStop = True
        Me.RB_OCR_Lang2.Text = "RadioButton7"
        Me.RB_OCR_Lang2.UseVisualStyleBackColor = True
        '
        'RB_OCR_Lang5
        '
        Me.RB_OCR_Lang5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RB_OCR_Lang5.AutoSize = True
        Me.RB_OCR_Lang5.Location = New System.Drawing.Point(3, 142)
        Me.RB_OCR_Lang5.Name = "RB_OCR_Lang5"
        Me.RB_OCR_Lang5.Size = New System.Drawing.Size(107, 17)
        Me.RB_OCR_Lang5.TabIndex = 7
        Me.RB_OCR_Lang5.TabStop = True
        Me.RB_OCR_Lang5.Text = "RadioButton7"
        Me.RB_OCR_Lang5.UseVisualStyleBackColor = True
        '
        'RB_OCR_Lang3
        '
        Me.RB_OCR_Lang3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RB_OCR_Lang3.AutoSize = True
        Me.RB_OCR_Lang3.Location = New System.Drawing.Point(3, 74)
        Me.RB_OCR_Lang3.Name = "RB_OCR_Lang3"
        Me.RB_OCR_Lang3.Size = New System.Drawing.Size(107, 17)
        Me.RB_OCR_Lang3.TabIndex = 5
        Me.RB_OCR_Lang3.TabStop = True
        Me.RB_OCR_Lang3.Text = "RadioButton7"
        Me.RB_OCR_Lang3.UseVisualStyleBackColor = True
        '
        'RB_OCR_Lang4
        '
        Me.RB_OCR_Lang4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RB_OCR_Lang4.AutoSize = True
        Me.RB_OCR_Lang4.Location = New System.Drawing.Point(3, 107)
        Me.RB_OCR_Lang4.Name = "RB_OCR_Lang4"
        Me.RB_OCR_Lang4.Size = New System.Drawing.Size(107, 17)
        Me.RB_OCR_Lang4.TabIndex = 6
        Me.RB_OCR_Lang4.TabStop = True
        Me.RB_OCR_Lang4.Text = "RadioButton7"
        Me.RB_OCR_Lang4.UseVisualStyleBackColor = True
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 566)
        Me.Controls.Add(Me.TableLayoutPanel5)
        Me.Name = "frmOptions"
        Me.Text = "frmOptions"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1_Description As System.Windows.Forms.Label
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1_TrackbarLowValue As System.Windows.Forms.Label
    Friend WithEvents Label1_TrackbarHighValue As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel As System.Windows.Forms.Button
    Friend WithEvents Label2_Description As System.Windows.Forms.Label
    Friend WithEvents TrackBar2 As System.Windows.Forms.TrackBar
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label2_TrackbarLowValue As System.Windows.Forms.Label
    Friend WithEvents Label2_TrackbarHighValue As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_FastMode_off As System.Windows.Forms.RadioButton
    Friend WithEvents RB_FastMode_on As System.Windows.Forms.RadioButton
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_OCR_Lang5 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_OCR_Lang4 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_OCR_Lang3 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_OCR_Lang2 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_OCR_Lang1 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_OCR_Lang6 As System.Windows.Forms.RadioButton
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RB_OCR_Lang9 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_OCR_Lang8 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_OCR_Lang7 As System.Windows.Forms.RadioButton
End Class

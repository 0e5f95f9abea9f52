<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTimeScanConfiguration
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
    Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
    Me.TextBox1 = New System.Windows.Forms.TextBox
    Me.Label1 = New System.Windows.Forms.Label
    Me.Label2 = New System.Windows.Forms.Label
    Me.TrackBar1 = New System.Windows.Forms.TrackBar
    Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
    Me.Btn_OK = New System.Windows.Forms.Button
    Me.Btn_Cancel = New System.Windows.Forms.Button
    Me.TableLayoutPanel1.SuspendLayout()
    CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TableLayoutPanel2.SuspendLayout()
    Me.SuspendLayout()
    '
    'TableLayoutPanel1
    '
    Me.TableLayoutPanel1.ColumnCount = 2
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.78529!))
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 64.21471!))
    Me.TableLayoutPanel1.Controls.Add(Me.TextBox1, 1, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.TrackBar1, 1, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 1, 2)
    Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
    Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
    Me.TableLayoutPanel1.RowCount = 3
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
    Me.TableLayoutPanel1.Size = New System.Drawing.Size(403, 150)
    Me.TableLayoutPanel1.TabIndex = 0
    '
    'TextBox1
    '
    Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TextBox1.BackColor = System.Drawing.Color.White
    Me.TextBox1.ForeColor = System.Drawing.Color.Black
    Me.TextBox1.Location = New System.Drawing.Point(147, 68)
    Me.TextBox1.Name = "TextBox1"
    Me.TextBox1.ReadOnly = True
    Me.TextBox1.Size = New System.Drawing.Size(253, 20)
    Me.TextBox1.TabIndex = 0
    Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label1
    '
    Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(3, 71)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(138, 13)
    Me.Label1.TabIndex = 1
    Me.Label1.Text = "New time interval:"
    '
    'Label2
    '
    Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(3, 19)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(138, 13)
    Me.Label2.TabIndex = 2
    Me.Label2.Text = "Select TimeScan Interval"
    '
    'TrackBar1
    '
    Me.TrackBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TrackBar1.Location = New System.Drawing.Point(147, 3)
    Me.TrackBar1.Maximum = 140
    Me.TrackBar1.Name = "TrackBar1"
    Me.TrackBar1.Size = New System.Drawing.Size(253, 45)
    Me.TrackBar1.TabIndex = 3
    Me.TrackBar1.TickStyle = System.Windows.Forms.TickStyle.None
    '
    'TableLayoutPanel2
    '
    Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TableLayoutPanel2.ColumnCount = 3
    Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 47.0!))
    Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 6.0!))
    Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 47.0!))
    Me.TableLayoutPanel2.Controls.Add(Me.Btn_OK, 0, 0)
    Me.TableLayoutPanel2.Controls.Add(Me.Btn_Cancel, 2, 0)
    Me.TableLayoutPanel2.Location = New System.Drawing.Point(200, 107)
    Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
    Me.TableLayoutPanel2.RowCount = 1
    Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.TableLayoutPanel2.Size = New System.Drawing.Size(200, 40)
    Me.TableLayoutPanel2.TabIndex = 4
    '
    'Btn_OK
    '
    Me.Btn_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Btn_OK.Location = New System.Drawing.Point(3, 4)
    Me.Btn_OK.Name = "Btn_OK"
    Me.Btn_OK.Size = New System.Drawing.Size(88, 31)
    Me.Btn_OK.TabIndex = 0
    Me.Btn_OK.Text = "OK"
    Me.Btn_OK.UseVisualStyleBackColor = True
    '
    'Btn_Cancel
    '
    Me.Btn_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Btn_Cancel.Location = New System.Drawing.Point(109, 4)
    Me.Btn_Cancel.Name = "Btn_Cancel"
    Me.Btn_Cancel.Size = New System.Drawing.Size(88, 31)
    Me.Btn_Cancel.TabIndex = 1
    Me.Btn_Cancel.Text = "Abbrechen"
    Me.Btn_Cancel.UseVisualStyleBackColor = True
    '
    'frmTimeScanConfiguration
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(403, 150)
    Me.ControlBox = False
    Me.Controls.Add(Me.TableLayoutPanel1)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmTimeScanConfiguration"
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.Text = "TimeScan configuration"
    Me.TableLayoutPanel1.ResumeLayout(False)
    Me.TableLayoutPanel1.PerformLayout()
    CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TableLayoutPanel2.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
  Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents Btn_OK As System.Windows.Forms.Button
  Friend WithEvents Btn_Cancel As System.Windows.Forms.Button
End Class

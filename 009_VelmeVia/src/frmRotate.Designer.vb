<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRotate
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
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.WorkspaceViewer2 = New Atalasoft.Imaging.WinControls.WorkspaceViewer
        Me.WorkspaceViewer1 = New Atalasoft.Imaging.WinControls.WorkspaceViewer
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.btn_RotLeft = New System.Windows.Forms.Button
        Me.btn_RotRight = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel4, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 86.13445!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.86555!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 46.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(462, 346)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.WorkspaceViewer2, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.WorkspaceViewer1, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(456, 252)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'WorkspaceViewer2
        '
        Me.WorkspaceViewer2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.WorkspaceViewer2.AntialiasDisplay = Atalasoft.Imaging.WinControls.AntialiasDisplayMode.ReductionOnly
        Me.WorkspaceViewer2.BackColor = System.Drawing.Color.White
        Me.WorkspaceViewer2.DisplayProfile = Nothing
        Me.WorkspaceViewer2.Location = New System.Drawing.Point(273, 39)
        Me.WorkspaceViewer2.Magnifier.BackColor = System.Drawing.Color.White
        Me.WorkspaceViewer2.Magnifier.BorderColor = System.Drawing.Color.Black
        Me.WorkspaceViewer2.Magnifier.Size = New System.Drawing.Size(100, 100)
        Me.WorkspaceViewer2.Name = "WorkspaceViewer2"
        Me.WorkspaceViewer2.OutputProfile = Nothing
        Me.WorkspaceViewer2.Selection = Nothing
        Me.WorkspaceViewer2.Size = New System.Drawing.Size(138, 174)
        Me.WorkspaceViewer2.TabIndex = 1
        Me.WorkspaceViewer2.Text = "WorkspaceViewer2"
        '
        'WorkspaceViewer1
        '
        Me.WorkspaceViewer1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.WorkspaceViewer1.AntialiasDisplay = Atalasoft.Imaging.WinControls.AntialiasDisplayMode.ReductionOnly
        Me.WorkspaceViewer1.BackColor = System.Drawing.Color.White
        Me.WorkspaceViewer1.DisplayProfile = Nothing
        Me.WorkspaceViewer1.Location = New System.Drawing.Point(45, 39)
        Me.WorkspaceViewer1.Magnifier.BackColor = System.Drawing.Color.White
        Me.WorkspaceViewer1.Magnifier.BorderColor = System.Drawing.Color.Black
        Me.WorkspaceViewer1.Magnifier.Size = New System.Drawing.Size(100, 100)
        Me.WorkspaceViewer1.Name = "WorkspaceViewer1"
        Me.WorkspaceViewer1.OutputProfile = Nothing
        Me.WorkspaceViewer1.Selection = Nothing
        Me.WorkspaceViewer1.Size = New System.Drawing.Size(138, 174)
        Me.WorkspaceViewer1.TabIndex = 0
        Me.WorkspaceViewer1.Text = "WorkspaceViewer1"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel3.Controls.Add(Me.btn_RotLeft, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btn_RotRight, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBox1, 1, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(80, 261)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(80, 3, 80, 3)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(302, 35)
        Me.TableLayoutPanel3.TabIndex = 1
        '
        'btn_RotLeft
        '
        Me.btn_RotLeft.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_RotLeft.Location = New System.Drawing.Point(19, 6)
        Me.btn_RotLeft.Name = "btn_RotLeft"
        Me.btn_RotLeft.Size = New System.Drawing.Size(62, 23)
        Me.btn_RotLeft.TabIndex = 0
        Me.btn_RotLeft.Text = "<"
        Me.btn_RotLeft.UseVisualStyleBackColor = True
        '
        'btn_RotRight
        '
        Me.btn_RotRight.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_RotRight.Location = New System.Drawing.Point(220, 6)
        Me.btn_RotRight.Name = "btn_RotRight"
        Me.btn_RotRight.Size = New System.Drawing.Size(62, 23)
        Me.btn_RotRight.TabIndex = 1
        Me.btn_RotRight.Text = ">"
        Me.btn_RotRight.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TextBox1.Location = New System.Drawing.Point(103, 7)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(94, 20)
        Me.TextBox1.TabIndex = 2
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.btn_OK, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btn_Cancel, 1, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(259, 304)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(3, 3, 3, 5)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(200, 37)
        Me.TableLayoutPanel4.TabIndex = 2
        '
        'btn_OK
        '
        Me.btn_OK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_OK.Location = New System.Drawing.Point(12, 7)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_Cancel.Location = New System.Drawing.Point(112, 7)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 1
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frmRotate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(462, 346)
        Me.ControlBox = False
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(470, 380)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(470, 380)
        Me.Name = "frmRotate"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Rotate image"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents WorkspaceViewer1 As Atalasoft.Imaging.WinControls.WorkspaceViewer
    Friend WithEvents WorkspaceViewer2 As Atalasoft.Imaging.WinControls.WorkspaceViewer
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_RotLeft As System.Windows.Forms.Button
    Friend WithEvents btn_RotRight As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
End Class

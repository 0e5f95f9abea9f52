<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTransfer
    Inherits System.Windows.Forms.Form

    Private Declare Function SetWindowRgn Lib "user32" (ByVal hWnd As Integer, ByVal hRgn As Integer, ByVal bRedraw As Integer) As Integer
    Private Declare Function CreateRoundRectRgn Lib "gdi32" (ByVal X1 As Integer, ByVal Y1 As Integer, ByVal X2 As Integer, ByVal Y2 As Integer, ByVal X3 As Integer, ByVal Y3 As Integer) As Integer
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTransfer))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.PBox_Source = New System.Windows.Forms.PictureBox
        Me.PBox_Target = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.PBox_Transfer1 = New System.Windows.Forms.PictureBox
        Me.PBox_Transfer2 = New System.Windows.Forms.PictureBox
        Me.PBox_Transfer3 = New System.Windows.Forms.PictureBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PBox_Source, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBox_Target, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.PBox_Transfer1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBox_Transfer2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBox_Transfer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.PBox_Source, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PBox_Target, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 83.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(354, 131)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'PBox_Source
        '
        Me.PBox_Source.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PBox_Source.BackColor = System.Drawing.Color.Transparent
        Me.PBox_Source.Location = New System.Drawing.Point(18, 9)
        Me.PBox_Source.MaximumSize = New System.Drawing.Size(64, 64)
        Me.PBox_Source.Name = "PBox_Source"
        Me.PBox_Source.Size = New System.Drawing.Size(64, 64)
        Me.PBox_Source.TabIndex = 0
        Me.PBox_Source.TabStop = False
        '
        'PBox_Target
        '
        Me.PBox_Target.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PBox_Target.BackColor = System.Drawing.Color.Transparent
        Me.PBox_Target.Location = New System.Drawing.Point(272, 9)
        Me.PBox_Target.MaximumSize = New System.Drawing.Size(64, 64)
        Me.PBox_Target.Name = "PBox_Target"
        Me.PBox_Target.Size = New System.Drawing.Size(64, 64)
        Me.PBox_Target.TabIndex = 2
        Me.PBox_Target.TabStop = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label1, 3)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 99)
        Me.Label1.Margin = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(334, 15)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.Controls.Add(Me.PBox_Transfer1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.PBox_Transfer2, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.PBox_Transfer3, 2, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(103, 15)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(148, 52)
        Me.TableLayoutPanel2.TabIndex = 4
        '
        'PBox_Transfer1
        '
        Me.PBox_Transfer1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PBox_Transfer1.Image = CType(resources.GetObject("PBox_Transfer1.Image"), System.Drawing.Image)
        Me.PBox_Transfer1.Location = New System.Drawing.Point(14, 16)
        Me.PBox_Transfer1.Name = "PBox_Transfer1"
        Me.PBox_Transfer1.Size = New System.Drawing.Size(20, 20)
        Me.PBox_Transfer1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PBox_Transfer1.TabIndex = 0
        Me.PBox_Transfer1.TabStop = False
        '
        'PBox_Transfer2
        '
        Me.PBox_Transfer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PBox_Transfer2.Location = New System.Drawing.Point(52, 3)
        Me.PBox_Transfer2.Name = "PBox_Transfer2"
        Me.PBox_Transfer2.Size = New System.Drawing.Size(43, 46)
        Me.PBox_Transfer2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PBox_Transfer2.TabIndex = 1
        Me.PBox_Transfer2.TabStop = False
        '
        'PBox_Transfer3
        '
        Me.PBox_Transfer3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PBox_Transfer3.Image = CType(resources.GetObject("PBox_Transfer3.Image"), System.Drawing.Image)
        Me.PBox_Transfer3.Location = New System.Drawing.Point(113, 16)
        Me.PBox_Transfer3.Name = "PBox_Transfer3"
        Me.PBox_Transfer3.Size = New System.Drawing.Size(20, 20)
        Me.PBox_Transfer3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PBox_Transfer3.TabIndex = 2
        Me.PBox_Transfer3.TabStop = False
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmTransfer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(354, 131)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTransfer"
        Me.Opacity = 0.8
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmTransfer"
        Me.TopMost = True
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.PBox_Source, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBox_Target, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.PBox_Transfer1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBox_Transfer2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBox_Transfer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PBox_Source As System.Windows.Forms.PictureBox
    Friend WithEvents PBox_Target As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PBox_Transfer1 As System.Windows.Forms.PictureBox
    Friend WithEvents PBox_Transfer2 As System.Windows.Forms.PictureBox
    Friend WithEvents PBox_Transfer3 As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class

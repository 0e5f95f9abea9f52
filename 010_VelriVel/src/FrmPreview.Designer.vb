<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPreview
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
        Me.ImageViewer1 = New Atalasoft.Imaging.WinControls.ImageViewer()
        Me.SuspendLayout()
        '
        'ImageViewer1
        '
        Me.ImageViewer1.AntialiasDisplay = Atalasoft.Imaging.WinControls.AntialiasDisplayMode.Default
        Me.ImageViewer1.DisplayProfile = Nothing
        Me.ImageViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImageViewer1.Location = New System.Drawing.Point(0, 0)
        Me.ImageViewer1.Magnifier.BackColor = System.Drawing.Color.White
        Me.ImageViewer1.Magnifier.BorderColor = System.Drawing.Color.Black
        Me.ImageViewer1.Magnifier.Size = New System.Drawing.Size(100, 100)
        Me.ImageViewer1.Name = "ImageViewer1"
        Me.ImageViewer1.OutputProfile = Nothing
        Me.ImageViewer1.Selection = Nothing
        Me.ImageViewer1.Size = New System.Drawing.Size(292, 270)
        Me.ImageViewer1.TabIndex = 0
        Me.ImageViewer1.Text = "ImageViewer1"
        '
        'FrmPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 270)
        Me.ControlBox = False
        Me.Controls.Add(Me.ImageViewer1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPreview"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageViewer1 As Atalasoft.Imaging.WinControls.ImageViewer
End Class

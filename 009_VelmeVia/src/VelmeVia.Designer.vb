<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VelmeVia
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Multipage_Viewer1 = New Multipage_Viewer()
        Me.SuspendLayout()
        '
        'Multipage_Viewer1
        '
        Me.Multipage_Viewer1.BackColor = System.Drawing.Color.Transparent
        Me.Multipage_Viewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Multipage_Viewer1.FileSaveCompression = Multipage_Viewer.SaveCompression.quality_70
        Me.Multipage_Viewer1.FileSaveFormat = Multipage_Viewer.SaveFormat.JPEG
        Me.Multipage_Viewer1.Location = New System.Drawing.Point(0, 0)
        Me.Multipage_Viewer1.Margin = New System.Windows.Forms.Padding(0)
        Me.Multipage_Viewer1.Name = "Multipage_Viewer1"
        Me.Multipage_Viewer1.Size = New System.Drawing.Size(588, 481)
        Me.Multipage_Viewer1.TabIndex = 0
        '
        'VelmeVia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Multipage_Viewer1)
        Me.DoubleBuffered = True
        Me.Name = "VelmeVia"
        Me.Size = New System.Drawing.Size(588, 481)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Multipage_Viewer1 As Multipage_Viewer
End Class

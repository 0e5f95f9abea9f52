<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLanguage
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
        Me.CtrlLanguage1 = New CtrlLanguage.CtrlLanguage()
        Me.SuspendLayout()
        '
        'CtrlLanguage1
        '
        Me.CtrlLanguage1.DialogStyle = 0
        Me.CtrlLanguage1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrlLanguage1.LabelFont = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtrlLanguage1.LanguageList = Nothing
        Me.CtrlLanguage1.LeftBottomLanguageText = "english"
        Me.CtrlLanguage1.LeftTopLanguageText = "deutsch"
        Me.CtrlLanguage1.Location = New System.Drawing.Point(0, 0)
        Me.CtrlLanguage1.Margin = New System.Windows.Forms.Padding(4)
        Me.CtrlLanguage1.Name = "CtrlLanguage1"
        Me.CtrlLanguage1.RightBottomLanguageText = "español"
        Me.CtrlLanguage1.RightTopLanguageText = "français"
        Me.CtrlLanguage1.Size = New System.Drawing.Size(605, 303)
        Me.CtrlLanguage1.TabIndex = 0
        '
        'frmLanguage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(605, 303)
        Me.Controls.Add(Me.CtrlLanguage1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLanguage"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "select language"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CtrlLanguage1 As CtrlLanguage.CtrlLanguage

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocuwareTransfer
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
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Button_Transfer = New System.Windows.Forms.Button
        Me.TBox_Trainernummer = New System.Windows.Forms.TextBox
        Me.TBox_Kursnummer = New System.Windows.Forms.TextBox
        Me.TBox_Betreff = New System.Windows.Forms.TextBox
        Me.TBox_Notiz = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.Fileinfo = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(42, 168)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(200, 23)
        Me.ProgressBar1.TabIndex = 0
        '
        'Button_Transfer
        '
        Me.Button_Transfer.Location = New System.Drawing.Point(72, 227)
        Me.Button_Transfer.Name = "Button_Transfer"
        Me.Button_Transfer.Size = New System.Drawing.Size(140, 23)
        Me.Button_Transfer.TabIndex = 4
        Me.Button_Transfer.Text = "Transfer"
        Me.Button_Transfer.UseVisualStyleBackColor = True
        '
        'TBox_Trainernummer
        '
        Me.TBox_Trainernummer.Location = New System.Drawing.Point(115, 30)
        Me.TBox_Trainernummer.Name = "TBox_Trainernummer"
        Me.TBox_Trainernummer.Size = New System.Drawing.Size(141, 20)
        Me.TBox_Trainernummer.TabIndex = 0
        '
        'TBox_Kursnummer
        '
        Me.TBox_Kursnummer.Location = New System.Drawing.Point(115, 60)
        Me.TBox_Kursnummer.Name = "TBox_Kursnummer"
        Me.TBox_Kursnummer.Size = New System.Drawing.Size(141, 20)
        Me.TBox_Kursnummer.TabIndex = 1
        '
        'TBox_Betreff
        '
        Me.TBox_Betreff.Location = New System.Drawing.Point(115, 90)
        Me.TBox_Betreff.Name = "TBox_Betreff"
        Me.TBox_Betreff.Size = New System.Drawing.Size(141, 20)
        Me.TBox_Betreff.TabIndex = 2
        '
        'TBox_Notiz
        '
        Me.TBox_Notiz.Location = New System.Drawing.Point(115, 120)
        Me.TBox_Notiz.Name = "TBox_Notiz"
        Me.TBox_Notiz.Size = New System.Drawing.Size(141, 20)
        Me.TBox_Notiz.TabIndex = 3
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox5.Enabled = False
        Me.TextBox5.Location = New System.Drawing.Point(12, 33)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.ShortcutsEnabled = False
        Me.TextBox5.Size = New System.Drawing.Size(97, 13)
        Me.TextBox5.TabIndex = 5
        Me.TextBox5.TabStop = False
        Me.TextBox5.Text = "Trainernummer:"
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox6
        '
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox6.Enabled = False
        Me.TextBox6.Location = New System.Drawing.Point(12, 63)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.ReadOnly = True
        Me.TextBox6.ShortcutsEnabled = False
        Me.TextBox6.Size = New System.Drawing.Size(97, 13)
        Me.TextBox6.TabIndex = 5
        Me.TextBox6.TabStop = False
        Me.TextBox6.Text = "Kursnummer:"
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox7
        '
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox7.Enabled = False
        Me.TextBox7.Location = New System.Drawing.Point(12, 93)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.ReadOnly = True
        Me.TextBox7.ShortcutsEnabled = False
        Me.TextBox7.Size = New System.Drawing.Size(97, 13)
        Me.TextBox7.TabIndex = 5
        Me.TextBox7.TabStop = False
        Me.TextBox7.Text = "Betreff:"
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox8
        '
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox8.Enabled = False
        Me.TextBox8.Location = New System.Drawing.Point(12, 123)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.ReadOnly = True
        Me.TextBox8.ShortcutsEnabled = False
        Me.TextBox8.Size = New System.Drawing.Size(97, 13)
        Me.TextBox8.TabIndex = 5
        Me.TextBox8.TabStop = False
        Me.TextBox8.Text = "Notiz:"
        Me.TextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Fileinfo
        '
        Me.Fileinfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Fileinfo.Enabled = False
        Me.Fileinfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fileinfo.Location = New System.Drawing.Point(12, 197)
        Me.Fileinfo.Name = "Fileinfo"
        Me.Fileinfo.ReadOnly = True
        Me.Fileinfo.ShortcutsEnabled = False
        Me.Fileinfo.Size = New System.Drawing.Size(260, 13)
        Me.Fileinfo.TabIndex = 5
        Me.Fileinfo.TabStop = False
        Me.Fileinfo.Text = "Dateien: "
        Me.Fileinfo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmDocuwareTransfer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 262)
        Me.Controls.Add(Me.Fileinfo)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TBox_Notiz)
        Me.Controls.Add(Me.TBox_Betreff)
        Me.Controls.Add(Me.TBox_Kursnummer)
        Me.Controls.Add(Me.TBox_Trainernummer)
        Me.Controls.Add(Me.Button_Transfer)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Name = "frmDocuwareTransfer"
        Me.Text = "Unterlagen archivieren"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Button_Transfer As System.Windows.Forms.Button
    Friend WithEvents TBox_Trainernummer As System.Windows.Forms.TextBox
    Friend WithEvents TBox_Kursnummer As System.Windows.Forms.TextBox
    Friend WithEvents TBox_Betreff As System.Windows.Forms.TextBox
    Friend WithEvents TBox_Notiz As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Fileinfo As System.Windows.Forms.TextBox
End Class

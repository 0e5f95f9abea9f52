<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlIntroHelp
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Me.Panel_Top = New System.Windows.Forms.Panel()
        Me.TextBox_Address = New System.Windows.Forms.TextBox()
        Me.LinkLabel_PlayAgain = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel_Skip = New System.Windows.Forms.LinkLabel()
        Me.TextBox_Page = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanel_Links = New System.Windows.Forms.FlowLayoutPanel()
        Me.Timer_Video = New System.Windows.Forms.Timer(Me.components)
        Me.Panel_Top.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_Top
        '
        Me.Panel_Top.Controls.Add(Me.TextBox_Address)
        Me.Panel_Top.Controls.Add(Me.LinkLabel_PlayAgain)
        Me.Panel_Top.Controls.Add(Me.LinkLabel_Skip)
        Me.Panel_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_Top.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Top.Name = "Panel_Top"
        Me.Panel_Top.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel_Top.Size = New System.Drawing.Size(400, 26)
        Me.Panel_Top.TabIndex = 0
        '
        'TextBox_Address
        '
        Me.TextBox_Address.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox_Address.Location = New System.Drawing.Point(3, 3)
        Me.TextBox_Address.Name = "TextBox_Address"
        Me.TextBox_Address.ReadOnly = True
        Me.TextBox_Address.Size = New System.Drawing.Size(234, 20)
        Me.TextBox_Address.TabIndex = 0
        '
        'LinkLabel_PlayAgain
        '
        Me.LinkLabel_PlayAgain.AutoSize = True
        Me.LinkLabel_PlayAgain.Dock = System.Windows.Forms.DockStyle.Right
        Me.LinkLabel_PlayAgain.Location = New System.Drawing.Point(237, 3)
        Me.LinkLabel_PlayAgain.Name = "LinkLabel_PlayAgain"
        Me.LinkLabel_PlayAgain.Size = New System.Drawing.Size(100, 16)
        Me.LinkLabel_PlayAgain.TabIndex = 1
        Me.LinkLabel_PlayAgain.TabStop = True
        Me.LinkLabel_PlayAgain.Text = "show video again."
        Me.LinkLabel_PlayAgain.Visible = False
        '
        'LinkLabel_Skip
        '
        Me.LinkLabel_Skip.AutoSize = True
        Me.LinkLabel_Skip.Dock = System.Windows.Forms.DockStyle.Right
        Me.LinkLabel_Skip.Location = New System.Drawing.Point(337, 3)
        Me.LinkLabel_Skip.Name = "LinkLabel_Skip"
        Me.LinkLabel_Skip.Size = New System.Drawing.Size(60, 16)
        Me.LinkLabel_Skip.TabIndex = 2
        Me.LinkLabel_Skip.TabStop = True
        Me.LinkLabel_Skip.Text = "skip intro"
        Me.LinkLabel_Skip.Visible = False
        '
        'TextBox_Page
        '
        Me.TextBox_Page.BackColor = System.Drawing.Color.White
        Me.TextBox_Page.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox_Page.Location = New System.Drawing.Point(0, 26)
        Me.TextBox_Page.Multiline = True
        Me.TextBox_Page.Name = "TextBox_Page"
        Me.TextBox_Page.ReadOnly = True
        Me.TextBox_Page.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox_Page.Size = New System.Drawing.Size(400, 250)
        Me.TextBox_Page.TabIndex = 1
        '
        'FlowLayoutPanel_Links
        '
        Me.FlowLayoutPanel_Links.AutoSize = True
        Me.FlowLayoutPanel_Links.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FlowLayoutPanel_Links.Location = New System.Drawing.Point(0, 276)
        Me.FlowLayoutPanel_Links.Name = "FlowLayoutPanel_Links"
        Me.FlowLayoutPanel_Links.Padding = New System.Windows.Forms.Padding(3)
        Me.FlowLayoutPanel_Links.Size = New System.Drawing.Size(400, 24)
        Me.FlowLayoutPanel_Links.TabIndex = 2
        '
        'Timer_Video
        '
        Me.Timer_Video.Interval = 100
        '
        'ctrlIntroHelp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.TextBox_Page)
        Me.Controls.Add(Me.FlowLayoutPanel_Links)
        Me.Controls.Add(Me.Panel_Top)
        Me.Name = "ctrlIntroHelp"
        Me.Size = New System.Drawing.Size(400, 300)
        Me.Panel_Top.ResumeLayout(False)
        Me.Panel_Top.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel_Top As System.Windows.Forms.Panel
    Friend WithEvents TextBox_Address As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel_PlayAgain As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel_Skip As System.Windows.Forms.LinkLabel
    Friend WithEvents TextBox_Page As System.Windows.Forms.TextBox
    Friend WithEvents FlowLayoutPanel_Links As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Timer_Video As System.Windows.Forms.Timer

End Class

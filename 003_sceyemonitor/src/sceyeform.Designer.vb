<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class sceyeform
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents CommandAuto As System.Windows.Forms.Button
    Public WithEvents CommandMinus As System.Windows.Forms.Button
    Public WithEvents Commandplus As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(sceyeform))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CommandAuto = New System.Windows.Forms.Button
        Me.CommandMinus = New System.Windows.Forms.Button
        Me.Commandplus = New System.Windows.Forms.Button
        Me.ocx = New AxSC_MenuCam.AxCam
        CType(Me.ocx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CommandAuto
        '
        Me.CommandAuto.BackColor = System.Drawing.SystemColors.Control
        Me.CommandAuto.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandAuto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandAuto.Location = New System.Drawing.Point(152, 504)
        Me.CommandAuto.Name = "CommandAuto"
        Me.CommandAuto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandAuto.Size = New System.Drawing.Size(57, 25)
        Me.CommandAuto.TabIndex = 3
        Me.CommandAuto.Text = "Auto"
        Me.CommandAuto.UseVisualStyleBackColor = False
        '
        'CommandMinus
        '
        Me.CommandMinus.BackColor = System.Drawing.SystemColors.Control
        Me.CommandMinus.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandMinus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandMinus.Location = New System.Drawing.Point(8, 504)
        Me.CommandMinus.Name = "CommandMinus"
        Me.CommandMinus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandMinus.Size = New System.Drawing.Size(33, 25)
        Me.CommandMinus.TabIndex = 2
        Me.CommandMinus.Text = "-"
        Me.CommandMinus.UseVisualStyleBackColor = False
        '
        'Commandplus
        '
        Me.Commandplus.BackColor = System.Drawing.SystemColors.Control
        Me.Commandplus.Cursor = System.Windows.Forms.Cursors.Default
        Me.Commandplus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Commandplus.Location = New System.Drawing.Point(320, 504)
        Me.Commandplus.Name = "Commandplus"
        Me.Commandplus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Commandplus.Size = New System.Drawing.Size(33, 25)
        Me.Commandplus.TabIndex = 1
        Me.Commandplus.Text = "+"
        Me.Commandplus.UseVisualStyleBackColor = False
        '
        'ocx
        '
        Me.ocx.Enabled = True
        Me.ocx.Location = New System.Drawing.Point(8, 7)
        Me.ocx.Name = "ocx"
        Me.ocx.OcxState = CType(resources.GetObject("ocx.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ocx.Size = New System.Drawing.Size(344, 485)
        Me.ocx.TabIndex = 4
        '
        'sceyeform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(360, 536)
        Me.Controls.Add(Me.ocx)
        Me.Controls.Add(Me.CommandAuto)
        Me.Controls.Add(Me.CommandMinus)
        Me.Controls.Add(Me.Commandplus)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Name = "sceyeform"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "sceyeform"
        CType(Me.ocx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ocx As AxSC_MenuCam.AxCam
#End Region
End Class

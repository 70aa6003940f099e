<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSCF
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents lblkm As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents lblktm As System.Windows.Forms.Label
	Public WithEvents lblShape As System.Windows.Forms.Label
	Public WithEvents lblMkb As System.Windows.Forms.Label
	Public WithEvents lblktb As System.Windows.Forms.Label
	Public WithEvents lblMkm As System.Windows.Forms.Label
	Public WithEvents CmdHelp As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents txtkm As System.Windows.Forms.TextBox
	Public WithEvents txtMkb As System.Windows.Forms.TextBox
	Public WithEvents txtMkm As System.Windows.Forms.TextBox
	Public WithEvents txtktb As System.Windows.Forms.TextBox
	Public WithEvents txtktm As System.Windows.Forms.TextBox
	Public WithEvents lblkt As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSCF))
		Me.lblkm = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.lblktm = New System.Windows.Forms.Label
		Me.lblShape = New System.Windows.Forms.Label
		Me.lblMkb = New System.Windows.Forms.Label
		Me.lblktb = New System.Windows.Forms.Label
		Me.lblMkm = New System.Windows.Forms.Label
		Me.CmdHelp = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.txtkm = New System.Windows.Forms.TextBox
		Me.txtMkb = New System.Windows.Forms.TextBox
		Me.txtMkm = New System.Windows.Forms.TextBox
		Me.txtktb = New System.Windows.Forms.TextBox
		Me.txtktm = New System.Windows.Forms.TextBox
		Me.lblkt = New System.Windows.Forms.Label
		Me.SuspendLayout()
		Me.lblkm.BackColor = System.Drawing.SystemColors.Control
		Me.lblkm.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblkm.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblkm.Location = New System.Drawing.Point(41, 89)
		Me.lblkm.Name = "lblkm"
		Me.lblkm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblkm.Size = New System.Drawing.Size(206, 20)
		Me.lblkm.TabIndex = 27
		Me.lblkm.Text = "Applied to bending stress only, km"
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(9, 153)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(145, 17)
		Me.Label2.TabIndex = 16
		Me.Label2.Text = "1. Weld TOE or ROOT SCF"
		Me.Label2.Visible = False
		Me.lblktm.BackColor = System.Drawing.SystemColors.Control
		Me.lblktm.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblktm.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblktm.Location = New System.Drawing.Point(41, 25)
		Me.lblktm.Name = "lblktm"
		Me.lblktm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblktm.Size = New System.Drawing.Size(206, 19)
		Me.lblktm.TabIndex = 22
		Me.lblktm.Text = "Applied to membrane stress, ktm"
		Me.lblShape.BackColor = System.Drawing.SystemColors.Control
		Me.lblShape.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblShape.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblShape.Location = New System.Drawing.Point(9, 73)
		Me.lblShape.Name = "lblShape"
		Me.lblShape.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblShape.Size = New System.Drawing.Size(238, 19)
		Me.lblShape.TabIndex = 26
		Me.lblShape.Text = "2. Misalignment / Shape SCF"
		Me.lblMkb.BackColor = System.Drawing.SystemColors.Control
		Me.lblMkb.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMkb.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMkb.Location = New System.Drawing.Point(41, 185)
		Me.lblMkb.Name = "lblMkb"
		Me.lblMkb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMkb.Size = New System.Drawing.Size(153, 13)
		Me.lblMkb.TabIndex = 19
		Me.lblMkb.Text = "Applied to bending stress, Mkb"
		Me.lblMkb.Visible = False
		Me.lblktb.BackColor = System.Drawing.SystemColors.Control
		Me.lblktb.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblktb.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblktb.Location = New System.Drawing.Point(41, 49)
		Me.lblktb.Name = "lblktb"
		Me.lblktb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblktb.Size = New System.Drawing.Size(206, 20)
		Me.lblktb.TabIndex = 24
		Me.lblktb.Text = "Applied to bending stress, ktb"
		Me.lblMkm.BackColor = System.Drawing.SystemColors.Control
		Me.lblMkm.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMkm.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMkm.Location = New System.Drawing.Point(41, 169)
		Me.lblMkm.Name = "lblMkm"
		Me.lblMkm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMkm.Size = New System.Drawing.Size(161, 19)
		Me.lblMkm.TabIndex = 17
		Me.lblMkm.Text = "Applied to membrane stress, Mkm"
		Me.lblMkm.Visible = False
		Me.CmdHelp.BackColor = System.Drawing.SystemColors.Control
		Me.CmdHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdHelp.Location = New System.Drawing.Point(212, 121)
		Me.CmdHelp.Name = "CmdHelp"
		Me.CmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdHelp.Size = New System.Drawing.Size(73, 25)
		Me.CmdHelp.TabIndex = 31
		Me.CmdHelp.Text = "&Help"
		Me.CmdHelp.UseVisualStyleBackColor = False
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(124, 121)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
		Me.cmdCancel.TabIndex = 30
		Me.cmdCancel.Text = "&Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(36, 121)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(73, 25)
		Me.cmdOK.TabIndex = 29
		Me.cmdOK.Text = "&OK"
		Me.cmdOK.UseVisualStyleBackColor = False
		Me.txtkm.AcceptsReturn = True
		Me.txtkm.BackColor = System.Drawing.SystemColors.Window
		Me.txtkm.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtkm.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtkm.Location = New System.Drawing.Point(253, 89)
		Me.txtkm.MaxLength = 0
		Me.txtkm.Name = "txtkm"
		Me.txtkm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtkm.Size = New System.Drawing.Size(57, 20)
		Me.txtkm.TabIndex = 28
		Me.txtkm.Text = "1.000"
		Me.txtkm.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.txtMkb.AcceptsReturn = True
		Me.txtMkb.BackColor = System.Drawing.SystemColors.Window
		Me.txtMkb.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMkb.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMkb.Location = New System.Drawing.Point(233, 186)
		Me.txtMkb.MaxLength = 0
		Me.txtMkb.Name = "txtMkb"
		Me.txtMkb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMkb.Size = New System.Drawing.Size(57, 20)
		Me.txtMkb.TabIndex = 20
		Me.txtMkb.Text = "1"
		Me.txtMkb.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.txtMkb.Visible = False
		Me.txtMkm.AcceptsReturn = True
		Me.txtMkm.BackColor = System.Drawing.SystemColors.Window
		Me.txtMkm.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMkm.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMkm.Location = New System.Drawing.Point(233, 169)
		Me.txtMkm.MaxLength = 0
		Me.txtMkm.Name = "txtMkm"
		Me.txtMkm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMkm.Size = New System.Drawing.Size(57, 20)
		Me.txtMkm.TabIndex = 18
		Me.txtMkm.Text = "1"
		Me.txtMkm.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.txtMkm.Visible = False
		Me.txtktb.AcceptsReturn = True
		Me.txtktb.BackColor = System.Drawing.SystemColors.Window
		Me.txtktb.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtktb.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtktb.Location = New System.Drawing.Point(253, 49)
		Me.txtktb.MaxLength = 0
		Me.txtktb.Name = "txtktb"
		Me.txtktb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtktb.Size = New System.Drawing.Size(57, 20)
		Me.txtktb.TabIndex = 25
		Me.txtktb.Text = "1.000"
		Me.txtktb.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.txtktm.AcceptsReturn = True
		Me.txtktm.BackColor = System.Drawing.SystemColors.Window
		Me.txtktm.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtktm.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtktm.Location = New System.Drawing.Point(253, 24)
		Me.txtktm.MaxLength = 0
		Me.txtktm.Name = "txtktm"
		Me.txtktm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtktm.Size = New System.Drawing.Size(57, 20)
		Me.txtktm.TabIndex = 23
		Me.txtktm.Text = "1.000"
		Me.txtktm.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.lblkt.BackColor = System.Drawing.SystemColors.Control
		Me.lblkt.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblkt.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblkt.Location = New System.Drawing.Point(9, 9)
		Me.lblkt.Name = "lblkt"
		Me.lblkt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblkt.Size = New System.Drawing.Size(238, 19)
		Me.lblkt.TabIndex = 21
		Me.lblkt.Text = "1. Gross Structural Discontinuity SCF, kt"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(321, 152)
		Me.Controls.Add(Me.lblkm)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.lblktm)
		Me.Controls.Add(Me.lblShape)
		Me.Controls.Add(Me.lblMkb)
		Me.Controls.Add(Me.lblktb)
		Me.Controls.Add(Me.lblMkm)
		Me.Controls.Add(Me.CmdHelp)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.txtkm)
		Me.Controls.Add(Me.txtMkb)
		Me.Controls.Add(Me.txtMkm)
		Me.Controls.Add(Me.txtktb)
		Me.Controls.Add(Me.txtktm)
		Me.Controls.Add(Me.lblkt)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmSCF"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Stress Concentration Factors (SCF)"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSCFWeld
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents lblMkbD As System.Windows.Forms.Label
	Public WithEvents lblMkmD As System.Windows.Forms.Label
	Public WithEvents lblTitle2 As System.Windows.Forms.Label
	Public WithEvents lblktb As System.Windows.Forms.Label
	Public WithEvents lblMkmS As System.Windows.Forms.Label
	Public WithEvents lblMkbS As System.Windows.Forms.Label
	Public WithEvents lblTitle3 As System.Windows.Forms.Label
	Public WithEvents lblktm As System.Windows.Forms.Label
	Public WithEvents lblTitle1 As System.Windows.Forms.Label
	Public WithEvents cmdRecalcWT As System.Windows.Forms.Button
	Public WithEvents txtMkbD As System.Windows.Forms.TextBox
	Public WithEvents txtMkmD As System.Windows.Forms.TextBox
	Public WithEvents txtktm As System.Windows.Forms.TextBox
	Public WithEvents txtktb As System.Windows.Forms.TextBox
	Public WithEvents txtMkmS As System.Windows.Forms.TextBox
	Public WithEvents txtMkbS As System.Windows.Forms.TextBox
	Public WithEvents txtkm As System.Windows.Forms.TextBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents CmdHelp As System.Windows.Forms.Button
	Public WithEvents lblkm As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSCFWeld))
        Me.lblMkbD = New System.Windows.Forms.Label
        Me.lblMkmD = New System.Windows.Forms.Label
        Me.lblTitle2 = New System.Windows.Forms.Label
        Me.lblktb = New System.Windows.Forms.Label
        Me.lblMkmS = New System.Windows.Forms.Label
        Me.lblMkbS = New System.Windows.Forms.Label
        Me.lblTitle3 = New System.Windows.Forms.Label
        Me.lblktm = New System.Windows.Forms.Label
        Me.lblTitle1 = New System.Windows.Forms.Label
        Me.cmdRecalcWT = New System.Windows.Forms.Button
        Me.txtMkbD = New System.Windows.Forms.TextBox
        Me.txtMkmD = New System.Windows.Forms.TextBox
        Me.txtktm = New System.Windows.Forms.TextBox
        Me.txtktb = New System.Windows.Forms.TextBox
        Me.txtMkmS = New System.Windows.Forms.TextBox
        Me.txtMkbS = New System.Windows.Forms.TextBox
        Me.txtkm = New System.Windows.Forms.TextBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.CmdHelp = New System.Windows.Forms.Button
        Me.lblkm = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblMkbD
        '
        Me.lblMkbD.BackColor = System.Drawing.SystemColors.Control
        Me.lblMkbD.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMkbD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMkbD.Location = New System.Drawing.Point(29, 85)
        Me.lblMkbD.Name = "lblMkbD"
        Me.lblMkbD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMkbD.Size = New System.Drawing.Size(267, 13)
        Me.lblMkbD.TabIndex = 28
        Me.lblMkbD.Text = "Applied to deepest point bending stress, Mkbd:"
        '
        'lblMkmD
        '
        Me.lblMkmD.BackColor = System.Drawing.SystemColors.Control
        Me.lblMkmD.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMkmD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMkmD.Location = New System.Drawing.Point(29, 65)
        Me.lblMkmD.Name = "lblMkmD"
        Me.lblMkmD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMkmD.Size = New System.Drawing.Size(267, 13)
        Me.lblMkmD.TabIndex = 26
        Me.lblMkmD.Text = "Applied to deepest point membrane stress, Mkmd:"
        '
        'lblTitle2
        '
        Me.lblTitle2.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitle2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle2.Location = New System.Drawing.Point(13, 113)
        Me.lblTitle2.Name = "lblTitle2"
        Me.lblTitle2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle2.Size = New System.Drawing.Size(241, 19)
        Me.lblTitle2.TabIndex = 30
        Me.lblTitle2.Text = "2. Gross Structural Discontinuity SCF, kt"
        '
        'lblktb
        '
        Me.lblktb.BackColor = System.Drawing.SystemColors.Control
        Me.lblktb.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblktb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblktb.Location = New System.Drawing.Point(29, 149)
        Me.lblktb.Name = "lblktb"
        Me.lblktb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblktb.Size = New System.Drawing.Size(267, 19)
        Me.lblktb.TabIndex = 33
        Me.lblktb.Text = "Applied to bending stress, ktb:"
        '
        'lblMkmS
        '
        Me.lblMkmS.BackColor = System.Drawing.SystemColors.Control
        Me.lblMkmS.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMkmS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMkmS.Location = New System.Drawing.Point(29, 25)
        Me.lblMkmS.Name = "lblMkmS"
        Me.lblMkmS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMkmS.Size = New System.Drawing.Size(267, 19)
        Me.lblMkmS.TabIndex = 22
        Me.lblMkmS.Text = "Applied to surface point  membrane stress, Mkms:"
        '
        'lblMkbS
        '
        Me.lblMkbS.BackColor = System.Drawing.SystemColors.Control
        Me.lblMkbS.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMkbS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMkbS.Location = New System.Drawing.Point(29, 45)
        Me.lblMkbS.Name = "lblMkbS"
        Me.lblMkbS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMkbS.Size = New System.Drawing.Size(267, 13)
        Me.lblMkbS.TabIndex = 24
        Me.lblMkbS.Text = "Applied to surface point  bending stress, Mkbs:"
        '
        'lblTitle3
        '
        Me.lblTitle3.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitle3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle3.Location = New System.Drawing.Point(13, 177)
        Me.lblTitle3.Name = "lblTitle3"
        Me.lblTitle3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle3.Size = New System.Drawing.Size(241, 19)
        Me.lblTitle3.TabIndex = 35
        Me.lblTitle3.Text = "3 Misalignment / Shape SCF"
        '
        'lblktm
        '
        Me.lblktm.BackColor = System.Drawing.SystemColors.Control
        Me.lblktm.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblktm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblktm.Location = New System.Drawing.Point(29, 129)
        Me.lblktm.Name = "lblktm"
        Me.lblktm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblktm.Size = New System.Drawing.Size(267, 17)
        Me.lblktm.TabIndex = 31
        Me.lblktm.Text = "Applied to membrane stress, ktm:"
        '
        'lblTitle1
        '
        Me.lblTitle1.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitle1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle1.Location = New System.Drawing.Point(13, 9)
        Me.lblTitle1.Name = "lblTitle1"
        Me.lblTitle1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle1.Size = New System.Drawing.Size(145, 17)
        Me.lblTitle1.TabIndex = 21
        Me.lblTitle1.Text = "1. Weld Toe SCF"
        '
        'cmdRecalcWT
        '
        Me.cmdRecalcWT.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRecalcWT.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRecalcWT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRecalcWT.Location = New System.Drawing.Point(30, 225)
        Me.cmdRecalcWT.Name = "cmdRecalcWT"
        Me.cmdRecalcWT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRecalcWT.Size = New System.Drawing.Size(73, 25)
        Me.cmdRecalcWT.TabIndex = 41
        Me.cmdRecalcWT.Text = "Recalculate"
        Me.cmdRecalcWT.UseVisualStyleBackColor = False
        '
        'txtMkbD
        '
        Me.txtMkbD.AcceptsReturn = True
        Me.txtMkbD.BackColor = System.Drawing.SystemColors.Window
        Me.txtMkbD.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMkbD.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMkbD.Location = New System.Drawing.Point(302, 85)
        Me.txtMkbD.MaxLength = 0
        Me.txtMkbD.Name = "txtMkbD"
        Me.txtMkbD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMkbD.Size = New System.Drawing.Size(57, 20)
        Me.txtMkbD.TabIndex = 29
        Me.txtMkbD.Text = "1.000"
        Me.txtMkbD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMkmD
        '
        Me.txtMkmD.AcceptsReturn = True
        Me.txtMkmD.BackColor = System.Drawing.SystemColors.Window
        Me.txtMkmD.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMkmD.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMkmD.Location = New System.Drawing.Point(302, 65)
        Me.txtMkmD.MaxLength = 0
        Me.txtMkmD.Name = "txtMkmD"
        Me.txtMkmD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMkmD.Size = New System.Drawing.Size(57, 20)
        Me.txtMkmD.TabIndex = 27
        Me.txtMkmD.Text = "1.000"
        Me.txtMkmD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtktm
        '
        Me.txtktm.AcceptsReturn = True
        Me.txtktm.BackColor = System.Drawing.SystemColors.Window
        Me.txtktm.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtktm.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtktm.Location = New System.Drawing.Point(302, 129)
        Me.txtktm.MaxLength = 0
        Me.txtktm.Name = "txtktm"
        Me.txtktm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtktm.Size = New System.Drawing.Size(57, 20)
        Me.txtktm.TabIndex = 32
        Me.txtktm.Text = "1.000"
        Me.txtktm.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtktb
        '
        Me.txtktb.AcceptsReturn = True
        Me.txtktb.BackColor = System.Drawing.SystemColors.Window
        Me.txtktb.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtktb.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtktb.Location = New System.Drawing.Point(302, 149)
        Me.txtktb.MaxLength = 0
        Me.txtktb.Name = "txtktb"
        Me.txtktb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtktb.Size = New System.Drawing.Size(57, 20)
        Me.txtktb.TabIndex = 34
        Me.txtktb.Text = "1.000"
        Me.txtktb.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMkmS
        '
        Me.txtMkmS.AcceptsReturn = True
        Me.txtMkmS.BackColor = System.Drawing.SystemColors.Window
        Me.txtMkmS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMkmS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMkmS.Location = New System.Drawing.Point(302, 25)
        Me.txtMkmS.MaxLength = 0
        Me.txtMkmS.Name = "txtMkmS"
        Me.txtMkmS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMkmS.Size = New System.Drawing.Size(57, 20)
        Me.txtMkmS.TabIndex = 23
        Me.txtMkmS.Text = "1.000"
        Me.txtMkmS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMkbS
        '
        Me.txtMkbS.AcceptsReturn = True
        Me.txtMkbS.BackColor = System.Drawing.SystemColors.Window
        Me.txtMkbS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMkbS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMkbS.Location = New System.Drawing.Point(302, 45)
        Me.txtMkbS.MaxLength = 0
        Me.txtMkbS.Name = "txtMkbS"
        Me.txtMkbS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMkbS.Size = New System.Drawing.Size(57, 20)
        Me.txtMkbS.TabIndex = 25
        Me.txtMkbS.Text = "1.000"
        Me.txtMkbS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtkm
        '
        Me.txtkm.AcceptsReturn = True
        Me.txtkm.BackColor = System.Drawing.SystemColors.Window
        Me.txtkm.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtkm.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtkm.Location = New System.Drawing.Point(302, 194)
        Me.txtkm.MaxLength = 0
        Me.txtkm.Name = "txtkm"
        Me.txtkm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtkm.Size = New System.Drawing.Size(57, 20)
        Me.txtkm.TabIndex = 37
        Me.txtkm.Text = "1.000"
        Me.txtkm.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(110, 225)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 38
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(190, 225)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 39
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'CmdHelp
        '
        Me.CmdHelp.BackColor = System.Drawing.SystemColors.Control
        Me.CmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdHelp.Location = New System.Drawing.Point(270, 225)
        Me.CmdHelp.Name = "CmdHelp"
        Me.CmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdHelp.Size = New System.Drawing.Size(73, 25)
        Me.CmdHelp.TabIndex = 40
        Me.CmdHelp.Text = "&Help"
        Me.CmdHelp.UseVisualStyleBackColor = False
        '
        'lblkm
        '
        Me.lblkm.BackColor = System.Drawing.SystemColors.Control
        Me.lblkm.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblkm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblkm.Location = New System.Drawing.Point(29, 194)
        Me.lblkm.Name = "lblkm"
        Me.lblkm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblkm.Size = New System.Drawing.Size(267, 17)
        Me.lblkm.TabIndex = 36
        Me.lblkm.Text = "Applied to bending stress only, km:"
        '
        'frmSCFWeld
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(373, 260)
        Me.Controls.Add(Me.lblMkbD)
        Me.Controls.Add(Me.lblMkmD)
        Me.Controls.Add(Me.lblTitle2)
        Me.Controls.Add(Me.lblktb)
        Me.Controls.Add(Me.lblMkmS)
        Me.Controls.Add(Me.lblMkbS)
        Me.Controls.Add(Me.lblTitle3)
        Me.Controls.Add(Me.lblktm)
        Me.Controls.Add(Me.lblTitle1)
        Me.Controls.Add(Me.cmdRecalcWT)
        Me.Controls.Add(Me.txtMkbD)
        Me.Controls.Add(Me.txtMkmD)
        Me.Controls.Add(Me.txtktm)
        Me.Controls.Add(Me.txtktb)
        Me.Controls.Add(Me.txtMkmS)
        Me.Controls.Add(Me.txtMkbS)
        Me.Controls.Add(Me.txtkm)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.CmdHelp)
        Me.Controls.Add(Me.lblkm)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSCFWeld"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Stress Concentration Factors (SCF)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class

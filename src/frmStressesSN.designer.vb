<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStressesSN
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
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStressesSN))
        Me.txtBendingFunc = New System.Windows.Forms.TextBox
        Me.txtMembraneFunc = New System.Windows.Forms.TextBox
        Me.cboLoadType = New System.Windows.Forms.ComboBox
        Me.CmdHelp = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.lblBendingFunc = New System.Windows.Forms.Label
        Me.CmdOK = New System.Windows.Forms.Button
        Me.lblMembraneFunc = New System.Windows.Forms.Label
        Me.lblMemFuncUnits = New System.Windows.Forms.Label
        Me.lblBendFuncUnits = New System.Windows.Forms.Label
        Me.lblLoadUnits = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtBendingFunc
        '
        Me.txtBendingFunc.AcceptsReturn = True
        Me.txtBendingFunc.BackColor = System.Drawing.SystemColors.Window
        Me.txtBendingFunc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBendingFunc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBendingFunc.Location = New System.Drawing.Point(214, 84)
        Me.txtBendingFunc.MaxLength = 0
        Me.txtBendingFunc.Name = "txtBendingFunc"
        Me.txtBendingFunc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBendingFunc.Size = New System.Drawing.Size(65, 20)
        Me.txtBendingFunc.TabIndex = 17
        Me.txtBendingFunc.Text = "0"
        Me.txtBendingFunc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMembraneFunc
        '
        Me.txtMembraneFunc.AcceptsReturn = True
        Me.txtMembraneFunc.BackColor = System.Drawing.SystemColors.Window
        Me.txtMembraneFunc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMembraneFunc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMembraneFunc.Location = New System.Drawing.Point(214, 60)
        Me.txtMembraneFunc.MaxLength = 0
        Me.txtMembraneFunc.Name = "txtMembraneFunc"
        Me.txtMembraneFunc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMembraneFunc.Size = New System.Drawing.Size(65, 20)
        Me.txtMembraneFunc.TabIndex = 14
        Me.txtMembraneFunc.Text = "1.0"
        Me.txtMembraneFunc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboLoadType
        '
        Me.cboLoadType.BackColor = System.Drawing.SystemColors.Window
        Me.cboLoadType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboLoadType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboLoadType.Items.AddRange(New Object() {"Cyclic Pressure Loading", "Cyclic Stress Loading", "Cyclic Force Loading", "Cyclic Moment Loading"})
        Me.cboLoadType.Location = New System.Drawing.Point(78, 12)
        Me.cboLoadType.Name = "cboLoadType"
        Me.cboLoadType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboLoadType.Size = New System.Drawing.Size(153, 21)
        Me.cboLoadType.TabIndex = 11
        '
        'CmdHelp
        '
        Me.CmdHelp.BackColor = System.Drawing.SystemColors.Control
        Me.CmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdHelp.Location = New System.Drawing.Point(260, 124)
        Me.CmdHelp.Name = "CmdHelp"
        Me.CmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdHelp.Size = New System.Drawing.Size(65, 25)
        Me.CmdHelp.TabIndex = 21
        Me.CmdHelp.Text = "&Help"
        Me.CmdHelp.UseVisualStyleBackColor = False
        '
        'CmdCancel
        '
        Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdCancel.Location = New System.Drawing.Point(148, 124)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdCancel.Size = New System.Drawing.Size(65, 25)
        Me.CmdCancel.TabIndex = 20
        Me.CmdCancel.Text = "&Cancel"
        Me.CmdCancel.UseVisualStyleBackColor = False
        '
        'lblBendingFunc
        '
        Me.lblBendingFunc.BackColor = System.Drawing.SystemColors.Control
        Me.lblBendingFunc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBendingFunc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBendingFunc.Location = New System.Drawing.Point(6, 85)
        Me.lblBendingFunc.Name = "lblBendingFunc"
        Me.lblBendingFunc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBendingFunc.Size = New System.Drawing.Size(201, 16)
        Me.lblBendingFunc.TabIndex = 16
        Me.lblBendingFunc.Text = "Bending Stress Range Transfer Function:"
        '
        'CmdOK
        '
        Me.CmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.CmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdOK.Location = New System.Drawing.Point(36, 124)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOK.Size = New System.Drawing.Size(65, 25)
        Me.CmdOK.TabIndex = 19
        Me.CmdOK.Text = "&OK"
        Me.CmdOK.UseVisualStyleBackColor = False
        '
        'lblMembraneFunc
        '
        Me.lblMembraneFunc.BackColor = System.Drawing.SystemColors.Control
        Me.lblMembraneFunc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMembraneFunc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMembraneFunc.Location = New System.Drawing.Point(6, 60)
        Me.lblMembraneFunc.Name = "lblMembraneFunc"
        Me.lblMembraneFunc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMembraneFunc.Size = New System.Drawing.Size(209, 17)
        Me.lblMembraneFunc.TabIndex = 13
        Me.lblMembraneFunc.Text = "Membrane Stress Range Transfer Function:"
        '
        'lblMemFuncUnits
        '
        Me.lblMemFuncUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblMemFuncUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMemFuncUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMemFuncUnits.Location = New System.Drawing.Point(286, 61)
        Me.lblMemFuncUnits.Name = "lblMemFuncUnits"
        Me.lblMemFuncUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMemFuncUnits.Size = New System.Drawing.Size(67, 17)
        Me.lblMemFuncUnits.TabIndex = 15
        Me.lblMemFuncUnits.Text = "[MPa/kPa]"
        '
        'lblBendFuncUnits
        '
        Me.lblBendFuncUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblBendFuncUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBendFuncUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBendFuncUnits.Location = New System.Drawing.Point(286, 85)
        Me.lblBendFuncUnits.Name = "lblBendFuncUnits"
        Me.lblBendFuncUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBendFuncUnits.Size = New System.Drawing.Size(67, 17)
        Me.lblBendFuncUnits.TabIndex = 18
        Me.lblBendFuncUnits.Text = "[MPa/kPa]"
        '
        'lblLoadUnits
        '
        Me.lblLoadUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblLoadUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLoadUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLoadUnits.Location = New System.Drawing.Point(238, 14)
        Me.lblLoadUnits.Name = "lblLoadUnits"
        Me.lblLoadUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLoadUnits.Size = New System.Drawing.Size(57, 17)
        Me.lblLoadUnits.TabIndex = 12
        Me.lblLoadUnits.Text = "Units"
        '
        'frmStressesSN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(356, 159)
        Me.Controls.Add(Me.txtBendingFunc)
        Me.Controls.Add(Me.txtMembraneFunc)
        Me.Controls.Add(Me.cboLoadType)
        Me.Controls.Add(Me.CmdHelp)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.lblBendingFunc)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.lblMembraneFunc)
        Me.Controls.Add(Me.lblMemFuncUnits)
        Me.Controls.Add(Me.lblBendFuncUnits)
        Me.Controls.Add(Me.lblLoadUnits)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmStressesSN"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Define S-N Transfer Functions"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Public WithEvents txtBendingFunc As System.Windows.Forms.TextBox
	Public WithEvents txtMembraneFunc As System.Windows.Forms.TextBox
	Public WithEvents cboLoadType As System.Windows.Forms.ComboBox
	Public WithEvents CmdHelp As System.Windows.Forms.Button
	Public WithEvents CmdCancel As System.Windows.Forms.Button
	Public WithEvents lblBendingFunc As System.Windows.Forms.Label
	Public WithEvents CmdOK As System.Windows.Forms.Button
	Public WithEvents lblMembraneFunc As System.Windows.Forms.Label
	Public WithEvents lblMemFuncUnits As System.Windows.Forms.Label
	Public WithEvents lblBendFuncUnits As System.Windows.Forms.Label
	Public WithEvents lblLoadUnits As System.Windows.Forms.Label
#End Region 
End Class

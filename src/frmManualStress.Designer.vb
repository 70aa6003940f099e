<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmManualStress
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdHelp As System.Windows.Forms.Button
	Public WithEvents txtMemStress As System.Windows.Forms.TextBox
	Public WithEvents txtBendStress As System.Windows.Forms.TextBox
	Public WithEvents txtBendStress2 As System.Windows.Forms.TextBox
	Public WithEvents txtMemStress2 As System.Windows.Forms.TextBox
	Public WithEvents lblPm As System.Windows.Forms.Label
	Public WithEvents lblPmUnits As System.Windows.Forms.Label
	Public WithEvents lblPbUnits As System.Windows.Forms.Label
	Public WithEvents lblPb As System.Windows.Forms.Label
	Public WithEvents lblPbUnits2 As System.Windows.Forms.Label
	Public WithEvents lblPmUnits2 As System.Windows.Forms.Label
	Public WithEvents lblPb2 As System.Windows.Forms.Label
	Public WithEvents lblPm2 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmManualStress))
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.txtMemStress = New System.Windows.Forms.TextBox
        Me.txtBendStress = New System.Windows.Forms.TextBox
        Me.txtBendStress2 = New System.Windows.Forms.TextBox
        Me.txtMemStress2 = New System.Windows.Forms.TextBox
        Me.lblPm = New System.Windows.Forms.Label
        Me.lblPmUnits = New System.Windows.Forms.Label
        Me.lblPbUnits = New System.Windows.Forms.Label
        Me.lblPb = New System.Windows.Forms.Label
        Me.lblPbUnits2 = New System.Windows.Forms.Label
        Me.lblPmUnits2 = New System.Windows.Forms.Label
        Me.lblPb2 = New System.Windows.Forms.Label
        Me.lblPm2 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(47, 106)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(65, 25)
        Me.cmdOK.TabIndex = 27
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(128, 106)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(65, 25)
        Me.cmdCancel.TabIndex = 28
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(208, 106)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(65, 25)
        Me.cmdHelp.TabIndex = 29
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'txtMemStress
        '
        Me.txtMemStress.AcceptsReturn = True
        Me.txtMemStress.BackColor = System.Drawing.SystemColors.Window
        Me.txtMemStress.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMemStress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMemStress.Location = New System.Drawing.Point(209, 14)
        Me.txtMemStress.MaxLength = 0
        Me.txtMemStress.Name = "txtMemStress"
        Me.txtMemStress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMemStress.Size = New System.Drawing.Size(57, 20)
        Me.txtMemStress.TabIndex = 16
        Me.txtMemStress.Text = "0"
        Me.txtMemStress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBendStress
        '
        Me.txtBendStress.AcceptsReturn = True
        Me.txtBendStress.BackColor = System.Drawing.SystemColors.Window
        Me.txtBendStress.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBendStress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBendStress.Location = New System.Drawing.Point(209, 34)
        Me.txtBendStress.MaxLength = 0
        Me.txtBendStress.Name = "txtBendStress"
        Me.txtBendStress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBendStress.Size = New System.Drawing.Size(57, 20)
        Me.txtBendStress.TabIndex = 19
        Me.txtBendStress.Text = "0"
        Me.txtBendStress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBendStress2
        '
        Me.txtBendStress2.AcceptsReturn = True
        Me.txtBendStress2.BackColor = System.Drawing.SystemColors.Window
        Me.txtBendStress2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBendStress2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBendStress2.Location = New System.Drawing.Point(209, 75)
        Me.txtBendStress2.MaxLength = 0
        Me.txtBendStress2.Name = "txtBendStress2"
        Me.txtBendStress2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBendStress2.Size = New System.Drawing.Size(57, 20)
        Me.txtBendStress2.TabIndex = 25
        Me.txtBendStress2.Text = "0"
        Me.txtBendStress2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMemStress2
        '
        Me.txtMemStress2.AcceptsReturn = True
        Me.txtMemStress2.BackColor = System.Drawing.SystemColors.Window
        Me.txtMemStress2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMemStress2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMemStress2.Location = New System.Drawing.Point(209, 55)
        Me.txtMemStress2.MaxLength = 0
        Me.txtMemStress2.Name = "txtMemStress2"
        Me.txtMemStress2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMemStress2.Size = New System.Drawing.Size(57, 20)
        Me.txtMemStress2.TabIndex = 22
        Me.txtMemStress2.Text = "0"
        Me.txtMemStress2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblPm
        '
        Me.lblPm.BackColor = System.Drawing.SystemColors.Control
        Me.lblPm.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPm.Location = New System.Drawing.Point(12, 15)
        Me.lblPm.Name = "lblPm"
        Me.lblPm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPm.Size = New System.Drawing.Size(191, 19)
        Me.lblPm.TabIndex = 15
        Me.lblPm.Text = "Primary Membrane, Pm (Pressure):"
        '
        'lblPmUnits
        '
        Me.lblPmUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblPmUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPmUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPmUnits.Location = New System.Drawing.Point(273, 15)
        Me.lblPmUnits.Name = "lblPmUnits"
        Me.lblPmUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPmUnits.Size = New System.Drawing.Size(33, 17)
        Me.lblPmUnits.TabIndex = 17
        Me.lblPmUnits.Text = "MPa"
        '
        'lblPbUnits
        '
        Me.lblPbUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblPbUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPbUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPbUnits.Location = New System.Drawing.Point(273, 35)
        Me.lblPbUnits.Name = "lblPbUnits"
        Me.lblPbUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPbUnits.Size = New System.Drawing.Size(33, 17)
        Me.lblPbUnits.TabIndex = 20
        Me.lblPbUnits.Text = "MPa"
        '
        'lblPb
        '
        Me.lblPb.BackColor = System.Drawing.SystemColors.Control
        Me.lblPb.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPb.Location = New System.Drawing.Point(12, 35)
        Me.lblPb.Name = "lblPb"
        Me.lblPb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPb.Size = New System.Drawing.Size(185, 19)
        Me.lblPb.TabIndex = 18
        Me.lblPb.Text = "Primary Bending, Pb (Pressure):"
        '
        'lblPbUnits2
        '
        Me.lblPbUnits2.BackColor = System.Drawing.SystemColors.Control
        Me.lblPbUnits2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPbUnits2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPbUnits2.Location = New System.Drawing.Point(273, 76)
        Me.lblPbUnits2.Name = "lblPbUnits2"
        Me.lblPbUnits2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPbUnits2.Size = New System.Drawing.Size(33, 17)
        Me.lblPbUnits2.TabIndex = 26
        Me.lblPbUnits2.Text = "MPa"
        '
        'lblPmUnits2
        '
        Me.lblPmUnits2.BackColor = System.Drawing.SystemColors.Control
        Me.lblPmUnits2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPmUnits2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPmUnits2.Location = New System.Drawing.Point(273, 56)
        Me.lblPmUnits2.Name = "lblPmUnits2"
        Me.lblPmUnits2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPmUnits2.Size = New System.Drawing.Size(33, 17)
        Me.lblPmUnits2.TabIndex = 23
        Me.lblPmUnits2.Text = "MPa"
        '
        'lblPb2
        '
        Me.lblPb2.BackColor = System.Drawing.SystemColors.Control
        Me.lblPb2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPb2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPb2.Location = New System.Drawing.Point(12, 76)
        Me.lblPb2.Name = "lblPb2"
        Me.lblPb2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPb2.Size = New System.Drawing.Size(191, 17)
        Me.lblPb2.TabIndex = 24
        Me.lblPb2.Text = "Primary Bending, Pb (Mech.):"
        '
        'lblPm2
        '
        Me.lblPm2.BackColor = System.Drawing.SystemColors.Control
        Me.lblPm2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPm2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPm2.Location = New System.Drawing.Point(12, 56)
        Me.lblPm2.Name = "lblPm2"
        Me.lblPm2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPm2.Size = New System.Drawing.Size(191, 17)
        Me.lblPm2.TabIndex = 21
        Me.lblPm2.Text = "Primary Membrane, Pm (Mech.):"
        '
        'frmManualStress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(321, 138)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.txtMemStress)
        Me.Controls.Add(Me.txtBendStress)
        Me.Controls.Add(Me.txtBendStress2)
        Me.Controls.Add(Me.txtMemStress2)
        Me.Controls.Add(Me.lblPm)
        Me.Controls.Add(Me.lblPmUnits)
        Me.Controls.Add(Me.lblPbUnits)
        Me.Controls.Add(Me.lblPb)
        Me.Controls.Add(Me.lblPbUnits2)
        Me.Controls.Add(Me.lblPmUnits2)
        Me.Controls.Add(Me.lblPb2)
        Me.Controls.Add(Me.lblPm2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmManualStress"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manual Stresses"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRainflow_SpmEq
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
	Public WithEvents txtPipeD As System.Windows.Forms.TextBox
	Public WithEvents lblFractionUnits As System.Windows.Forms.Label
	Public WithEvents lblFraction As System.Windows.Forms.Label
	Public WithEvents txtWallThick As System.Windows.Forms.TextBox
	Public WithEvents cboSNCurve As System.Windows.Forms.ComboBox
	Public WithEvents lblLengthUnits As System.Windows.Forms.Label
	Public WithEvents lblLength As System.Windows.Forms.Label
	Public WithEvents lblDepthUnits As System.Windows.Forms.Label
	Public WithEvents lblDepth As System.Windows.Forms.Label
	Public WithEvents lblAnalysisType As System.Windows.Forms.Label
	Public WithEvents lblDiameter As System.Windows.Forms.Label
	Public WithEvents lblYSUnits As System.Windows.Forms.Label
	Public WithEvents lblWallThickUnits As System.Windows.Forms.Label
	Public WithEvents lblPipeDUnits As System.Windows.Forms.Label
	Public WithEvents lblYS As System.Windows.Forms.Label
	Public WithEvents lblThick As System.Windows.Forms.Label
	Public WithEvents cmdDefaults As System.Windows.Forms.Button
	Public WithEvents frQYnotes As System.Windows.Forms.GroupBox
	Public WithEvents lblQYCStep3 As System.Windows.Forms.Label
	Public WithEvents lblQYCStep2 As System.Windows.Forms.Label
	Public WithEvents lblQYCStep1 As System.Windows.Forms.Label
	Public WithEvents txtFraction As System.Windows.Forms.TextBox
	Public WithEvents txtLength As System.Windows.Forms.TextBox
	Public WithEvents txtDepth As System.Windows.Forms.TextBox
	Public WithEvents cboAnalysisType As System.Windows.Forms.ComboBox
	Public WithEvents cmdHelp As System.Windows.Forms.Button
	Public WithEvents txtYS As System.Windows.Forms.TextBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents lblSNDetail As System.Windows.Forms.Label
	'= NOTE: The following procedure is required by the Windows Form Designer
	'= It can be modified using the Windows Form Designer.
	'= Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRainflow_SpmEq))
		Me.txtPipeD = New System.Windows.Forms.TextBox
		Me.lblFractionUnits = New System.Windows.Forms.Label
		Me.lblFraction = New System.Windows.Forms.Label
		Me.txtWallThick = New System.Windows.Forms.TextBox
		Me.cboSNCurve = New System.Windows.Forms.ComboBox
		Me.lblLengthUnits = New System.Windows.Forms.Label
		Me.lblLength = New System.Windows.Forms.Label
		Me.lblDepthUnits = New System.Windows.Forms.Label
		Me.lblDepth = New System.Windows.Forms.Label
		Me.lblAnalysisType = New System.Windows.Forms.Label
		Me.lblDiameter = New System.Windows.Forms.Label
		Me.lblYSUnits = New System.Windows.Forms.Label
		Me.lblWallThickUnits = New System.Windows.Forms.Label
		Me.lblPipeDUnits = New System.Windows.Forms.Label
		Me.lblYS = New System.Windows.Forms.Label
		Me.lblThick = New System.Windows.Forms.Label
		Me.cmdDefaults = New System.Windows.Forms.Button
		Me.frQYnotes = New System.Windows.Forms.GroupBox
		Me.lblQYCStep3 = New System.Windows.Forms.Label
		Me.lblQYCStep2 = New System.Windows.Forms.Label
		Me.lblQYCStep1 = New System.Windows.Forms.Label
		Me.txtFraction = New System.Windows.Forms.TextBox
		Me.txtLength = New System.Windows.Forms.TextBox
		Me.txtDepth = New System.Windows.Forms.TextBox
		Me.cboAnalysisType = New System.Windows.Forms.ComboBox
		Me.cmdHelp = New System.Windows.Forms.Button
		Me.txtYS = New System.Windows.Forms.TextBox
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.lblSNDetail = New System.Windows.Forms.Label
		Me.frQYnotes.SuspendLayout()
		Me.SuspendLayout()
		Me.txtPipeD.AcceptsReturn = True
		Me.txtPipeD.BackColor = System.Drawing.SystemColors.Window
		Me.txtPipeD.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPipeD.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPipeD.Location = New System.Drawing.Point(193, 137)
		Me.txtPipeD.MaxLength = 0
		Me.txtPipeD.Name = "txtPipeD"
		Me.txtPipeD.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPipeD.Size = New System.Drawing.Size(65, 20)
		Me.txtPipeD.TabIndex = 35
		Me.txtPipeD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.lblFractionUnits.BackColor = System.Drawing.SystemColors.Control
		Me.lblFractionUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFractionUnits.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFractionUnits.Location = New System.Drawing.Point(269, 237)
		Me.lblFractionUnits.Name = "lblFractionUnits"
		Me.lblFractionUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFractionUnits.Size = New System.Drawing.Size(33, 16)
		Me.lblFractionUnits.TabIndex = 48
		Me.lblFractionUnits.Text = "%"
		Me.lblFraction.BackColor = System.Drawing.SystemColors.Control
		Me.lblFraction.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFraction.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFraction.Location = New System.Drawing.Point(13, 237)
		Me.lblFraction.Name = "lblFraction"
		Me.lblFraction.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFraction.Size = New System.Drawing.Size(177, 16)
		Me.lblFraction.TabIndex = 46
		Me.lblFraction.Text = "Fraction of Yield:"
		Me.txtWallThick.AcceptsReturn = True
		Me.txtWallThick.BackColor = System.Drawing.SystemColors.Window
		Me.txtWallThick.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtWallThick.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtWallThick.Location = New System.Drawing.Point(193, 113)
		Me.txtWallThick.MaxLength = 0
		Me.txtWallThick.Name = "txtWallThick"
		Me.txtWallThick.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtWallThick.Size = New System.Drawing.Size(65, 20)
		Me.txtWallThick.TabIndex = 32
		Me.txtWallThick.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.cboSNCurve.BackColor = System.Drawing.SystemColors.Window
		Me.cboSNCurve.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboSNCurve.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboSNCurve.Items.AddRange(New Object() {"Linear", "Bi-linear"})
		Me.cboSNCurve.Location = New System.Drawing.Point(193, 113)
		Me.cboSNCurve.Name = "cboSNCurve"
		Me.cboSNCurve.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboSNCurve.Size = New System.Drawing.Size(65, 21)
		Me.cboSNCurve.TabIndex = 31
		Me.lblLengthUnits.BackColor = System.Drawing.SystemColors.Control
		Me.lblLengthUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLengthUnits.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLengthUnits.Location = New System.Drawing.Point(269, 189)
		Me.lblLengthUnits.Name = "lblLengthUnits"
		Me.lblLengthUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLengthUnits.Size = New System.Drawing.Size(65, 16)
		Me.lblLengthUnits.TabIndex = 42
		Me.lblLengthUnits.Text = "mm"
		Me.lblLength.BackColor = System.Drawing.SystemColors.Control
		Me.lblLength.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblLength.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLength.Location = New System.Drawing.Point(13, 189)
		Me.lblLength.Name = "lblLength"
		Me.lblLength.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblLength.Size = New System.Drawing.Size(177, 16)
		Me.lblLength.TabIndex = 40
		Me.lblLength.Text = "Length, 2c:"
		Me.lblDepthUnits.BackColor = System.Drawing.SystemColors.Control
		Me.lblDepthUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDepthUnits.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblDepthUnits.Location = New System.Drawing.Point(269, 165)
		Me.lblDepthUnits.Name = "lblDepthUnits"
		Me.lblDepthUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDepthUnits.Size = New System.Drawing.Size(65, 16)
		Me.lblDepthUnits.TabIndex = 39
		Me.lblDepthUnits.Text = "mm"
		Me.lblDepth.BackColor = System.Drawing.SystemColors.Control
		Me.lblDepth.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDepth.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblDepth.Location = New System.Drawing.Point(13, 165)
		Me.lblDepth.Name = "lblDepth"
		Me.lblDepth.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDepth.Size = New System.Drawing.Size(177, 16)
		Me.lblDepth.TabIndex = 37
		Me.lblDepth.Text = "Depth, a:"
		Me.lblAnalysisType.BackColor = System.Drawing.SystemColors.Control
		Me.lblAnalysisType.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblAnalysisType.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblAnalysisType.Location = New System.Drawing.Point(12, 9)
		Me.lblAnalysisType.Name = "lblAnalysisType"
		Me.lblAnalysisType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblAnalysisType.Size = New System.Drawing.Size(87, 21)
		Me.lblAnalysisType.TabIndex = 28
		Me.lblAnalysisType.Text = "Analysis Type:"
		Me.lblDiameter.BackColor = System.Drawing.SystemColors.Control
		Me.lblDiameter.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDiameter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblDiameter.Location = New System.Drawing.Point(13, 141)
		Me.lblDiameter.Name = "lblDiameter"
		Me.lblDiameter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDiameter.Size = New System.Drawing.Size(177, 16)
		Me.lblDiameter.TabIndex = 34
		Me.lblDiameter.Text = "Pipe Diameter:"
		Me.lblYSUnits.BackColor = System.Drawing.SystemColors.Control
		Me.lblYSUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblYSUnits.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblYSUnits.Location = New System.Drawing.Point(269, 213)
		Me.lblYSUnits.Name = "lblYSUnits"
		Me.lblYSUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblYSUnits.Size = New System.Drawing.Size(33, 16)
		Me.lblYSUnits.TabIndex = 45
		Me.lblYSUnits.Text = "MPa"
		Me.lblWallThickUnits.BackColor = System.Drawing.SystemColors.Control
		Me.lblWallThickUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblWallThickUnits.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblWallThickUnits.Location = New System.Drawing.Point(269, 117)
		Me.lblWallThickUnits.Name = "lblWallThickUnits"
		Me.lblWallThickUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblWallThickUnits.Size = New System.Drawing.Size(33, 16)
		Me.lblWallThickUnits.TabIndex = 33
		Me.lblWallThickUnits.Text = "mm"
		Me.lblPipeDUnits.BackColor = System.Drawing.SystemColors.Control
		Me.lblPipeDUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPipeDUnits.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPipeDUnits.Location = New System.Drawing.Point(269, 141)
		Me.lblPipeDUnits.Name = "lblPipeDUnits"
		Me.lblPipeDUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPipeDUnits.Size = New System.Drawing.Size(33, 16)
		Me.lblPipeDUnits.TabIndex = 36
		Me.lblPipeDUnits.Text = "mm"
		Me.lblYS.BackColor = System.Drawing.SystemColors.Control
		Me.lblYS.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblYS.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblYS.Location = New System.Drawing.Point(13, 213)
		Me.lblYS.Name = "lblYS"
		Me.lblYS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblYS.Size = New System.Drawing.Size(177, 16)
		Me.lblYS.TabIndex = 43
		Me.lblYS.Text = "Yield Strength:"
		Me.lblThick.BackColor = System.Drawing.SystemColors.Control
		Me.lblThick.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblThick.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblThick.Location = New System.Drawing.Point(13, 117)
		Me.lblThick.Name = "lblThick"
		Me.lblThick.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblThick.Size = New System.Drawing.Size(177, 16)
		Me.lblThick.TabIndex = 30
		Me.lblThick.Text = "Wall Thickness:"
		Me.cmdDefaults.BackColor = System.Drawing.SystemColors.Control
		Me.cmdDefaults.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDefaults.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDefaults.Location = New System.Drawing.Point(124, 273)
		Me.cmdDefaults.Name = "cmdDefaults"
		Me.cmdDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDefaults.Size = New System.Drawing.Size(89, 25)
		Me.cmdDefaults.TabIndex = 54
		Me.cmdDefaults.Text = "&Set as Defaults"
		Me.cmdDefaults.UseVisualStyleBackColor = False
		Me.frQYnotes.BackColor = System.Drawing.SystemColors.Control
		Me.frQYnotes.Controls.Add(Me.lblQYCStep3)
		Me.frQYnotes.Controls.Add(Me.lblQYCStep2)
		Me.frQYnotes.Controls.Add(Me.lblQYCStep1)
		Me.frQYnotes.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frQYnotes.Location = New System.Drawing.Point(13, 35)
		Me.frQYnotes.Name = "frQYnotes"
		Me.frQYnotes.Padding = New System.Windows.Forms.Padding(0)
		Me.frQYnotes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frQYnotes.Size = New System.Drawing.Size(313, 71)
		Me.frQYnotes.TabIndex = 53
		Me.frQYnotes.TabStop = False
		Me.frQYnotes.Text = "General analysis steps"
		Me.lblQYCStep3.BackColor = System.Drawing.SystemColors.Control
		Me.lblQYCStep3.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblQYCStep3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblQYCStep3.Location = New System.Drawing.Point(8, 48)
		Me.lblQYCStep3.Name = "lblQYCStep3"
		Me.lblQYCStep3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblQYCStep3.Size = New System.Drawing.Size(297, 17)
		Me.lblQYCStep3.TabIndex = 29
		Me.lblQYCStep3.Text = "3. Find annual spectrum equivalent fraction of yield cycles."
		Me.lblQYCStep2.BackColor = System.Drawing.SystemColors.Control
		Me.lblQYCStep2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblQYCStep2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblQYCStep2.Location = New System.Drawing.Point(8, 32)
		Me.lblQYCStep2.Name = "lblQYCStep2"
		Me.lblQYCStep2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblQYCStep2.Size = New System.Drawing.Size(297, 17)
		Me.lblQYCStep2.TabIndex = 28
		Me.lblQYCStep2.Text = "2. BS 7910 or SN Damage analysis completed."
		Me.lblQYCStep1.BackColor = System.Drawing.SystemColors.Control
		Me.lblQYCStep1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblQYCStep1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblQYCStep1.Location = New System.Drawing.Point(8, 16)
		Me.lblQYCStep1.Name = "lblQYCStep1"
		Me.lblQYCStep1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblQYCStep1.Size = New System.Drawing.Size(297, 17)
		Me.lblQYCStep1.TabIndex = 26
		Me.lblQYCStep1.Text = "1. Spectrum conversion to an annual equivalent spectrum."
		Me.txtFraction.AcceptsReturn = True
		Me.txtFraction.BackColor = System.Drawing.SystemColors.Window
		Me.txtFraction.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtFraction.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtFraction.Location = New System.Drawing.Point(193, 233)
		Me.txtFraction.MaxLength = 0
		Me.txtFraction.Name = "txtFraction"
		Me.txtFraction.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtFraction.Size = New System.Drawing.Size(65, 20)
		Me.txtFraction.TabIndex = 47
		Me.txtFraction.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.txtLength.AcceptsReturn = True
		Me.txtLength.BackColor = System.Drawing.SystemColors.Window
		Me.txtLength.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLength.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLength.Location = New System.Drawing.Point(193, 185)
		Me.txtLength.MaxLength = 0
		Me.txtLength.Name = "txtLength"
		Me.txtLength.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLength.Size = New System.Drawing.Size(65, 20)
		Me.txtLength.TabIndex = 41
		Me.txtLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.txtDepth.AcceptsReturn = True
		Me.txtDepth.BackColor = System.Drawing.SystemColors.Window
		Me.txtDepth.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDepth.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDepth.Location = New System.Drawing.Point(193, 161)
		Me.txtDepth.MaxLength = 0
		Me.txtDepth.Name = "txtDepth"
		Me.txtDepth.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDepth.Size = New System.Drawing.Size(65, 20)
		Me.txtDepth.TabIndex = 38
		Me.txtDepth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.cboAnalysisType.BackColor = System.Drawing.SystemColors.Window
		Me.cboAnalysisType.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboAnalysisType.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboAnalysisType.Items.AddRange(New Object() {"BS 7910 Crack Growth (Curved Shell)", "BS 7910 Crack Growth (Flat Plate)", "SN Damage Accumulation"})
		Me.cboAnalysisType.Location = New System.Drawing.Point(105, 9)
		Me.cboAnalysisType.Name = "cboAnalysisType"
		Me.cboAnalysisType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboAnalysisType.Size = New System.Drawing.Size(217, 21)
		Me.cboAnalysisType.TabIndex = 29
		Me.cmdHelp.BackColor = System.Drawing.SystemColors.Control
		Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdHelp.Location = New System.Drawing.Point(232, 305)
		Me.cmdHelp.Name = "cmdHelp"
		Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdHelp.Size = New System.Drawing.Size(89, 25)
		Me.cmdHelp.TabIndex = 51
		Me.cmdHelp.Text = "&Help"
		Me.cmdHelp.UseVisualStyleBackColor = False
		Me.txtYS.AcceptsReturn = True
		Me.txtYS.BackColor = System.Drawing.SystemColors.Window
		Me.txtYS.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtYS.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtYS.Location = New System.Drawing.Point(193, 209)
		Me.txtYS.MaxLength = 0
		Me.txtYS.Name = "txtYS"
		Me.txtYS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtYS.Size = New System.Drawing.Size(65, 20)
		Me.txtYS.TabIndex = 44
		Me.txtYS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(125, 305)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(89, 25)
		Me.cmdCancel.TabIndex = 50
		Me.cmdCancel.Text = "&Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(18, 305)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(89, 25)
		Me.cmdOK.TabIndex = 49
		Me.cmdOK.Text = "&OK"
		Me.cmdOK.UseVisualStyleBackColor = False
		Me.lblSNDetail.BackColor = System.Drawing.SystemColors.Control
		Me.lblSNDetail.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSNDetail.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSNDetail.Location = New System.Drawing.Point(193, 141)
		Me.lblSNDetail.Name = "lblSNDetail"
		Me.lblSNDetail.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSNDetail.Size = New System.Drawing.Size(105, 16)
		Me.lblSNDetail.TabIndex = 52
		Me.lblSNDetail.Text = "BS 7608 - Detail F"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(339, 339)
		Me.Controls.Add(Me.txtPipeD)
		Me.Controls.Add(Me.lblFractionUnits)
		Me.Controls.Add(Me.lblFraction)
		Me.Controls.Add(Me.txtWallThick)
		Me.Controls.Add(Me.cboSNCurve)
		Me.Controls.Add(Me.lblLengthUnits)
		Me.Controls.Add(Me.lblLength)
		Me.Controls.Add(Me.lblDepthUnits)
		Me.Controls.Add(Me.lblDepth)
		Me.Controls.Add(Me.lblAnalysisType)
		Me.Controls.Add(Me.lblDiameter)
		Me.Controls.Add(Me.lblYSUnits)
		Me.Controls.Add(Me.lblWallThickUnits)
		Me.Controls.Add(Me.lblPipeDUnits)
		Me.Controls.Add(Me.lblYS)
		Me.Controls.Add(Me.lblThick)
		Me.Controls.Add(Me.cmdDefaults)
		Me.Controls.Add(Me.frQYnotes)
		Me.Controls.Add(Me.txtFraction)
		Me.Controls.Add(Me.txtLength)
		Me.Controls.Add(Me.txtDepth)
		Me.Controls.Add(Me.cboAnalysisType)
		Me.Controls.Add(Me.cmdHelp)
		Me.Controls.Add(Me.txtYS)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.lblSNDetail)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmRainflow_SpmEq"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Spectrum Severity Indicator"
		Me.frQYnotes.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class

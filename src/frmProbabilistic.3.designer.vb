Partial Class frmProbabilistic
	Inherits System.Windows.Forms.Form
	
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponentPart3()
        Me.lblUnitsMeanSecMem.Location = New System.Drawing.Point(558, 133)
        Me.lblUnitsMeanSecMem.Name = "lblUnitsMeanSecMem"
        Me.lblUnitsMeanSecMem.Size = New System.Drawing.Size(65, 20)
        Me.lblUnitsMeanSecMem.TabIndex = 28
        Me.lblUnitsMeanSecMem.Text = "MPa/MPa"
        '
        'lblUnitsPriMem
        '
        Me.lblUnitsPriMem.Location = New System.Drawing.Point(132, 143)
        Me.lblUnitsPriMem.Name = "lblUnitsPriMem"
        Me.lblUnitsPriMem.Size = New System.Drawing.Size(65, 20)
        Me.lblUnitsPriMem.TabIndex = 7
        Me.lblUnitsPriMem.Text = "MPa/MPa"
        '
        'lblSecMem
        '
        Me.lblSecMem.Location = New System.Drawing.Point(429, 143)
        Me.lblSecMem.Name = "lblSecMem"
        Me.lblSecMem.Size = New System.Drawing.Size(60, 18)
        Me.lblSecMem.TabIndex = 29
        Me.lblSecMem.Text = "Membrane"
        '
        'txtSecMem
        '
        Me.txtSecMem.Location = New System.Drawing.Point(491, 143)
        Me.txtSecMem.Name = "txtSecMem"
        Me.txtSecMem.Size = New System.Drawing.Size(61, 20)
        Me.txtSecMem.TabIndex = 30
        '
        'lblPriMem
        '
        Me.lblPriMem.Location = New System.Drawing.Point(2, 143)
        Me.lblPriMem.Name = "lblPriMem"
        Me.lblPriMem.Size = New System.Drawing.Size(61, 18)
        Me.lblPriMem.TabIndex = 5
        Me.lblPriMem.Text = "Membrane"
        '
        'lblStdDevSecMem
        '
        Me.lblStdDevSecMem.Location = New System.Drawing.Point(429, 160)
        Me.lblStdDevSecMem.Name = "lblStdDevSecMem"
        Me.lblStdDevSecMem.Size = New System.Drawing.Size(56, 20)
        Me.lblStdDevSecMem.TabIndex = 32
        Me.lblStdDevSecMem.Text = "Std Dev:"
        '
        'txtPriMem
        '
        Me.txtPriMem.Location = New System.Drawing.Point(65, 143)
        Me.txtPriMem.Name = "txtPriMem"
        Me.txtPriMem.Size = New System.Drawing.Size(61, 20)
        Me.txtPriMem.TabIndex = 6
        '
        'txtStdDevSecMem
        '
        Me.txtStdDevSecMem.Location = New System.Drawing.Point(491, 160)
        Me.txtStdDevSecMem.Name = "txtStdDevSecMem"
        Me.txtStdDevSecMem.Size = New System.Drawing.Size(61, 20)
        Me.txtStdDevSecMem.TabIndex = 33
        '
        'lblMeanSecMem
        '
        Me.lblMeanSecMem.Location = New System.Drawing.Point(429, 133)
        Me.lblMeanSecMem.Name = "lblMeanSecMem"
        Me.lblMeanSecMem.Size = New System.Drawing.Size(56, 19)
        Me.lblMeanSecMem.TabIndex = 26
        Me.lblMeanSecMem.Text = "Mean:"
        '
        'txtMeanSecMem
        '
        Me.txtMeanSecMem.Location = New System.Drawing.Point(491, 133)
        Me.txtMeanSecMem.Name = "txtMeanSecMem"
        Me.txtMeanSecMem.Size = New System.Drawing.Size(61, 20)
        Me.txtMeanSecMem.TabIndex = 27
        '
        'cboTypeSecMem
        '
        Me.cboTypeSecMem.FormattingEnabled = True
        Me.cboTypeSecMem.Items.AddRange(New Object() {"Normal", "LogNormal", "Weibull", "Uniform"})
        Me.cboTypeSecMem.Location = New System.Drawing.Point(443, 98)
        Me.cboTypeSecMem.Name = "cboTypeSecMem"
        Me.cboTypeSecMem.Size = New System.Drawing.Size(166, 21)
        Me.cboTypeSecMem.TabIndex = 25
        '
        'fraParamSecMem
        '
        Me.fraParamSecMem.Controls.Add(Me.radProb_SecMem)
        Me.fraParamSecMem.Controls.Add(Me.radDeter_SecMem)
        Me.fraParamSecMem.Location = New System.Drawing.Point(443, 19)
        Me.fraParamSecMem.Name = "fraParamSecMem"
        Me.fraParamSecMem.Size = New System.Drawing.Size(166, 64)
        Me.fraParamSecMem.TabIndex = 24
        Me.fraParamSecMem.TabStop = False
        Me.fraParamSecMem.Text = "Secondary Membrane"
        '
        'radProb_SecMem
        '
        Me.radProb_SecMem.AutoSize = True
        Me.radProb_SecMem.Location = New System.Drawing.Point(17, 39)
        Me.radProb_SecMem.Name = "radProb_SecMem"
        Me.radProb_SecMem.Size = New System.Drawing.Size(81, 17)
        Me.radProb_SecMem.TabIndex = 1
        Me.radProb_SecMem.TabStop = True
        Me.radProb_SecMem.Text = "Probabilistic"
        Me.radProb_SecMem.UseVisualStyleBackColor = True
        '
        'radDeter_SecMem
        '
        Me.radDeter_SecMem.AutoSize = True
        Me.radDeter_SecMem.Location = New System.Drawing.Point(17, 19)
        Me.radDeter_SecMem.Name = "radDeter_SecMem"
        Me.radDeter_SecMem.Size = New System.Drawing.Size(85, 17)
        Me.radDeter_SecMem.TabIndex = 0
        Me.radDeter_SecMem.TabStop = True
        Me.radDeter_SecMem.Text = "Deterministic"
        Me.radDeter_SecMem.UseVisualStyleBackColor = True
        '
        'fraParmPriMem
        '
        Me.fraParmPriMem.Controls.Add(Me.radProb_PriMem)
        Me.fraParmPriMem.Controls.Add(Me.radDeter_PriMem)
        Me.fraParmPriMem.Location = New System.Drawing.Point(14, 19)
        Me.fraParmPriMem.Name = "fraParmPriMem"
        Me.fraParmPriMem.Size = New System.Drawing.Size(170, 64)
        Me.fraParmPriMem.TabIndex = 0
        Me.fraParmPriMem.TabStop = False
        Me.fraParmPriMem.Text = "Primary Membrane"
        '
        'radProb_PriMem
        '
        Me.radProb_PriMem.AutoSize = True
        Me.radProb_PriMem.Location = New System.Drawing.Point(17, 39)
        Me.radProb_PriMem.Name = "radProb_PriMem"
        Me.radProb_PriMem.Size = New System.Drawing.Size(81, 17)
        Me.radProb_PriMem.TabIndex = 1
        Me.radProb_PriMem.TabStop = True
        Me.radProb_PriMem.Text = "Probabilistic"
        Me.radProb_PriMem.UseVisualStyleBackColor = True
        '
        'radDeter_PriMem
        '
        Me.radDeter_PriMem.AutoSize = True
        Me.radDeter_PriMem.Location = New System.Drawing.Point(17, 19)
        Me.radDeter_PriMem.Name = "radDeter_PriMem"
        Me.radDeter_PriMem.Size = New System.Drawing.Size(85, 17)
        Me.radDeter_PriMem.TabIndex = 0
        Me.radDeter_PriMem.TabStop = True
        Me.radDeter_PriMem.Text = "Deterministic"
        Me.radDeter_PriMem.UseVisualStyleBackColor = True
        '
        'lblMean_PriMem
        '
        Me.lblMean_PriMem.Location = New System.Drawing.Point(2, 133)
        Me.lblMean_PriMem.Name = "lblMean_PriMem"
        Me.lblMean_PriMem.Size = New System.Drawing.Size(53, 19)
        Me.lblMean_PriMem.TabIndex = 2
        Me.lblMean_PriMem.Text = "Mean:"
        '
        'lblStdDevPriMem
        '
        Me.lblStdDevPriMem.Location = New System.Drawing.Point(2, 160)
        Me.lblStdDevPriMem.Name = "lblStdDevPriMem"
        Me.lblStdDevPriMem.Size = New System.Drawing.Size(53, 20)
        Me.lblStdDevPriMem.TabIndex = 8
        Me.lblStdDevPriMem.Text = "Std Dev:"
        '
        'cboTypePriMem
        '
        Me.cboTypePriMem.FormattingEnabled = True
        Me.cboTypePriMem.Items.AddRange(New Object() {"Normal", "LogNormal", "Weibull", "Uniform"})
        Me.cboTypePriMem.Location = New System.Drawing.Point(18, 98)
        Me.cboTypePriMem.Name = "cboTypePriMem"
        Me.cboTypePriMem.Size = New System.Drawing.Size(166, 21)
        Me.cboTypePriMem.TabIndex = 1
        '
        'txtMean_PriMem
        '
        Me.txtMean_PriMem.Location = New System.Drawing.Point(65, 133)
        Me.txtMean_PriMem.Name = "txtMean_PriMem"
        Me.txtMean_PriMem.Size = New System.Drawing.Size(61, 20)
        Me.txtMean_PriMem.TabIndex = 3
        '
        'txtStdDevPriMem
        '
        Me.txtStdDevPriMem.Location = New System.Drawing.Point(65, 160)
        Me.txtStdDevPriMem.Name = "txtStdDevPriMem"
        Me.txtStdDevPriMem.Size = New System.Drawing.Size(61, 20)
        Me.txtStdDevPriMem.TabIndex = 9
        '
        'fraCycLds
        '
        Me.fraCycLds.Controls.Add(Me.fraTransferFunc)
        Me.fraCycLds.Controls.Add(Me.lblSpmFile)
        Me.fraCycLds.Controls.Add(Me.chkPlotSpm)
        Me.fraCycLds.Controls.Add(Me.cmdSpmBrowse)
        Me.fraCycLds.Controls.Add(Me.fraSpm)
        Me.fraCycLds.Controls.Add(Me.lblSpmBins)
        Me.fraCycLds.Controls.Add(Me.lblSpmScale)
        Me.fraCycLds.Controls.Add(Me.txtSpmBins)
        Me.fraCycLds.Controls.Add(Me.txtSpmScale)
        Me.fraCycLds.Controls.Add(Me.txtSpmShape)
        Me.fraCycLds.Controls.Add(Me.lblSpmShape)
        Me.fraCycLds.Controls.Add(Me.txtSpmFile)
        Me.fraCycLds.Location = New System.Drawing.Point(21, 19)
        Me.fraCycLds.Name = "fraCycLds"
        Me.fraCycLds.Size = New System.Drawing.Size(840, 275)
        Me.fraCycLds.TabIndex = 0
        Me.fraCycLds.TabStop = False
        Me.fraCycLds.Text = "Cyclic Loads"
        '
        'fraTransferFunc
        '
        Me.fraTransferFunc.Controls.Add(Me.chkPlot_Bending)
        Me.fraTransferFunc.Controls.Add(Me.chkPlotMembrane)
        Me.fraTransferFunc.Controls.Add(Me.lblUnitsBending)
        Me.fraTransferFunc.Controls.Add(Me.lblUnitsStdDevBending)
        Me.fraTransferFunc.Controls.Add(Me.lblUnitsMeanBending)
        Me.fraTransferFunc.Controls.Add(Me.lblUnitsStdDevMembrane)
        Me.fraTransferFunc.Controls.Add(Me.lblUnitsMeanMembrane)
        Me.fraTransferFunc.Controls.Add(Me.lblUnitsMembrane)
        Me.fraTransferFunc.Controls.Add(Me.lblBending)
        Me.fraTransferFunc.Controls.Add(Me.txtBending)
        Me.fraTransferFunc.Controls.Add(Me.lblMembrane)
        Me.fraTransferFunc.Controls.Add(Me.lblStdDev_Bending)
        Me.fraTransferFunc.Controls.Add(Me.txtMembrane)
        Me.fraTransferFunc.Controls.Add(Me.txtStdDev_Bending)
        Me.fraTransferFunc.Controls.Add(Me.lblMean_Bending)
        Me.fraTransferFunc.Controls.Add(Me.txtMean_Bending)
        Me.fraTransferFunc.Controls.Add(Me.cboType_Bending)
        Me.fraTransferFunc.Controls.Add(Me.fraParam_Bending)
        Me.fraTransferFunc.Controls.Add(Me.fraParam_Membrane)
        Me.fraTransferFunc.Controls.Add(Me.lblMean_Membrane)
        Me.fraTransferFunc.Controls.Add(Me.lblStdDev_Membrane)
        Me.fraTransferFunc.Controls.Add(Me.cboType_Membrane)
        Me.fraTransferFunc.Controls.Add(Me.txtMean_Membrane)
        Me.fraTransferFunc.Controls.Add(Me.txtStdDev_Membrane)
        Me.fraTransferFunc.Location = New System.Drawing.Point(223, 28)
        Me.fraTransferFunc.Name = "fraTransferFunc"
        Me.fraTransferFunc.Size = New System.Drawing.Size(428, 227)
        Me.fraTransferFunc.TabIndex = 11
        Me.fraTransferFunc.TabStop = False
        Me.fraTransferFunc.Text = "Transfer Functions"
        '
        'chkPlot_Bending
        '
        Me.chkPlot_Bending.AutoSize = True
        Me.chkPlot_Bending.Enabled = False
        Me.chkPlot_Bending.Location = New System.Drawing.Point(226, 199)
        Me.chkPlot_Bending.Name = "chkPlot_Bending"
        Me.chkPlot_Bending.Size = New System.Drawing.Size(75, 17)
        Me.chkPlot_Bending.TabIndex = 23
        Me.chkPlot_Bending.Text = "Plot Visual"
        Me.chkPlot_Bending.UseVisualStyleBackColor = True
        '
        'chkPlotMembrane
        '
        Me.chkPlotMembrane.AutoSize = True
        Me.chkPlotMembrane.Enabled = False
        Me.chkPlotMembrane.Location = New System.Drawing.Point(14, 199)
        Me.chkPlotMembrane.Name = "chkPlotMembrane"
        Me.chkPlotMembrane.Size = New System.Drawing.Size(75, 17)
        Me.chkPlotMembrane.TabIndex = 11
        Me.chkPlotMembrane.Text = "Plot Visual"
        Me.chkPlotMembrane.UseVisualStyleBackColor = True
        '
        'lblUnitsBending
        '
        Me.lblUnitsBending.Location = New System.Drawing.Point(349, 143)
        Me.lblUnitsBending.Name = "lblUnitsBending"
        Me.lblUnitsBending.Size = New System.Drawing.Size(65, 20)
        Me.lblUnitsBending.TabIndex = 19
        Me.lblUnitsBending.Text = "MPa/MPa"
        '
        'lblUnitsStdDevBending
        '
        Me.lblUnitsStdDevBending.Location = New System.Drawing.Point(348, 160)
        Me.lblUnitsStdDevBending.Name = "lblUnitsStdDevBending"
        Me.lblUnitsStdDevBending.Size = New System.Drawing.Size(65, 20)
        Me.lblUnitsStdDevBending.TabIndex = 22
        Me.lblUnitsStdDevBending.Text = "MPa/MPa"
        '
        'lblUnitsMeanBending
        '
        Me.lblUnitsMeanBending.Location = New System.Drawing.Point(348, 133)
        Me.lblUnitsMeanBending.Name = "lblUnitsMeanBending"
        Me.lblUnitsMeanBending.Size = New System.Drawing.Size(65, 20)
        Me.lblUnitsMeanBending.TabIndex = 16
        Me.lblUnitsMeanBending.Text = "MPa/MPa"
        '
        'lblUnitsStdDevMembrane
        '
        Me.lblUnitsStdDevMembrane.Location = New System.Drawing.Point(141, 160)
        Me.lblUnitsStdDevMembrane.Name = "lblUnitsStdDevMembrane"
        Me.lblUnitsStdDevMembrane.Size = New System.Drawing.Size(65, 20)
        Me.lblUnitsStdDevMembrane.TabIndex = 10
        Me.lblUnitsStdDevMembrane.Text = "MPa/MPa"
        '
        'lblUnitsMeanMembrane
        '
        Me.lblUnitsMeanMembrane.Location = New System.Drawing.Point(141, 133)
        Me.lblUnitsMeanMembrane.Name = "lblUnitsMeanMembrane"
        Me.lblUnitsMeanMembrane.Size = New System.Drawing.Size(65, 20)
        Me.lblUnitsMeanMembrane.TabIndex = 4
        Me.lblUnitsMeanMembrane.Text = "MPa/MPa"
        '
        'lblUnitsMembrane
        '
        Me.lblUnitsMembrane.Location = New System.Drawing.Point(141, 143)
        Me.lblUnitsMembrane.Name = "lblUnitsMembrane"
        Me.lblUnitsMembrane.Size = New System.Drawing.Size(65, 20)
        Me.lblUnitsMembrane.TabIndex = 7
        Me.lblUnitsMembrane.Text = "MPa/MPa"
        '
        'lblBending
        '
        Me.lblBending.Location = New System.Drawing.Point(223, 143)
        Me.lblBending.Name = "lblBending"
        Me.lblBending.Size = New System.Drawing.Size(53, 18)
        Me.lblBending.TabIndex = 17
        Me.lblBending.Text = "Bending"
        '
        'txtBending
        '
        Me.txtBending.Location = New System.Drawing.Point(282, 143)
        Me.txtBending.Name = "txtBending"
        Me.txtBending.Size = New System.Drawing.Size(61, 20)
        Me.txtBending.TabIndex = 18
        '
        'lblMembrane
        '
        Me.lblMembrane.Location = New System.Drawing.Point(11, 143)
        Me.lblMembrane.Name = "lblMembrane"
        Me.lblMembrane.Size = New System.Drawing.Size(61, 18)
        Me.lblMembrane.TabIndex = 5
        Me.lblMembrane.Text = "Membrane"
        '
        'lblStdDev_Bending
        '
        Me.lblStdDev_Bending.Location = New System.Drawing.Point(223, 160)
        Me.lblStdDev_Bending.Name = "lblStdDev_Bending"
        Me.lblStdDev_Bending.Size = New System.Drawing.Size(53, 20)
        Me.lblStdDev_Bending.TabIndex = 20
        Me.lblStdDev_Bending.Text = "Std Dev:"
        '
        'txtMembrane
        '
        Me.txtMembrane.Location = New System.Drawing.Point(74, 143)
        Me.txtMembrane.Name = "txtMembrane"
        Me.txtMembrane.Size = New System.Drawing.Size(61, 20)
        Me.txtMembrane.TabIndex = 6
        '
        'txtStdDev_Bending
        '
        Me.txtStdDev_Bending.Location = New System.Drawing.Point(282, 160)
        Me.txtStdDev_Bending.Name = "txtStdDev_Bending"
        Me.txtStdDev_Bending.Size = New System.Drawing.Size(61, 20)
        Me.txtStdDev_Bending.TabIndex = 21
        '
        'lblMean_Bending
        '
        Me.lblMean_Bending.Location = New System.Drawing.Point(223, 133)
        Me.lblMean_Bending.Name = "lblMean_Bending"
        Me.lblMean_Bending.Size = New System.Drawing.Size(53, 19)
        Me.lblMean_Bending.TabIndex = 14
        Me.lblMean_Bending.Text = "Mean:"
        '
        'txtMean_Bending
        '
        Me.txtMean_Bending.Location = New System.Drawing.Point(282, 133)
        Me.txtMean_Bending.Name = "txtMean_Bending"
        Me.txtMean_Bending.Size = New System.Drawing.Size(61, 20)
        Me.txtMean_Bending.TabIndex = 15
        '
        'cboType_Bending
        '
        Me.cboType_Bending.FormattingEnabled = True
        Me.cboType_Bending.Items.AddRange(New Object() {"Normal", "LogNormal", "Weibull", "Uniform"})
        Me.cboType_Bending.Location = New System.Drawing.Point(226, 98)
        Me.cboType_Bending.Name = "cboType_Bending"
        Me.cboType_Bending.Size = New System.Drawing.Size(181, 21)
        Me.cboType_Bending.TabIndex = 13
        '
        'fraParam_Bending
        '
        Me.fraParam_Bending.Controls.Add(Me.radProb_Bending)
        Me.fraParam_Bending.Controls.Add(Me.radDeter_Bending)
        Me.fraParam_Bending.Location = New System.Drawing.Point(226, 19)
        Me.fraParam_Bending.Name = "fraParam_Bending"
        Me.fraParam_Bending.Size = New System.Drawing.Size(185, 64)
        Me.fraParam_Bending.TabIndex = 12
        Me.fraParam_Bending.TabStop = False
        Me.fraParam_Bending.Text = "Bending Stress Range Transfer"
        '
        'radProb_Bending
        '
        Me.radProb_Bending.AutoSize = True
        Me.radProb_Bending.Location = New System.Drawing.Point(17, 39)
        Me.radProb_Bending.Name = "radProb_Bending"
        Me.radProb_Bending.Size = New System.Drawing.Size(81, 17)
        Me.radProb_Bending.TabIndex = 1
        Me.radProb_Bending.TabStop = True
        Me.radProb_Bending.Text = "Probabilistic"
        Me.radProb_Bending.UseVisualStyleBackColor = True
        '
        'radDeter_Bending
        '
        Me.radDeter_Bending.AutoSize = True
        Me.radDeter_Bending.Location = New System.Drawing.Point(17, 19)
        Me.radDeter_Bending.Name = "radDeter_Bending"
        Me.radDeter_Bending.Size = New System.Drawing.Size(85, 17)
        Me.radDeter_Bending.TabIndex = 0
        Me.radDeter_Bending.TabStop = True
        Me.radDeter_Bending.Text = "Deterministic"
        Me.radDeter_Bending.UseVisualStyleBackColor = True
        '
        'fraParam_Membrane
        '
        Me.fraParam_Membrane.Controls.Add(Me.radProb_Membrane)
        Me.fraParam_Membrane.Controls.Add(Me.radDeter_Membrane)
        Me.fraParam_Membrane.Location = New System.Drawing.Point(14, 19)
        Me.fraParam_Membrane.Name = "fraParam_Membrane"
        Me.fraParam_Membrane.Size = New System.Drawing.Size(185, 64)
        Me.fraParam_Membrane.TabIndex = 0
        Me.fraParam_Membrane.TabStop = False
        Me.fraParam_Membrane.Text = "Membrane Stress Range Transfer"
        '
        'radProb_Membrane
        '
        Me.radProb_Membrane.AutoSize = True
        Me.radProb_Membrane.Location = New System.Drawing.Point(17, 39)
        Me.radProb_Membrane.Name = "radProb_Membrane"
        Me.radProb_Membrane.Size = New System.Drawing.Size(81, 17)
        Me.radProb_Membrane.TabIndex = 1
        Me.radProb_Membrane.TabStop = True
        Me.radProb_Membrane.Text = "Probabilistic"
        Me.radProb_Membrane.UseVisualStyleBackColor = True
        '
        'radDeter_Membrane
        '
        Me.radDeter_Membrane.AutoSize = True
        Me.radDeter_Membrane.Location = New System.Drawing.Point(17, 19)
        Me.radDeter_Membrane.Name = "radDeter_Membrane"
        Me.radDeter_Membrane.Size = New System.Drawing.Size(85, 17)
        Me.radDeter_Membrane.TabIndex = 0
        Me.radDeter_Membrane.TabStop = True
        Me.radDeter_Membrane.Text = "Deterministic"
        Me.radDeter_Membrane.UseVisualStyleBackColor = True
        '
        'lblMean_Membrane
        '
        Me.lblMean_Membrane.Location = New System.Drawing.Point(11, 133)
        Me.lblMean_Membrane.Name = "lblMean_Membrane"
        Me.lblMean_Membrane.Size = New System.Drawing.Size(53, 19)
        Me.lblMean_Membrane.TabIndex = 2
        Me.lblMean_Membrane.Text = "Mean:"
        '
        'lblStdDev_Membrane
        '
        Me.lblStdDev_Membrane.Location = New System.Drawing.Point(11, 160)
        Me.lblStdDev_Membrane.Name = "lblStdDev_Membrane"
        Me.lblStdDev_Membrane.Size = New System.Drawing.Size(53, 20)
        Me.lblStdDev_Membrane.TabIndex = 8
        Me.lblStdDev_Membrane.Text = "Std Dev:"
        '
        'cboType_Membrane
        '
        Me.cboType_Membrane.FormattingEnabled = True
        Me.cboType_Membrane.Items.AddRange(New Object() {"Normal", "LogNormal", "Weibull", "Uniform"})
        Me.cboType_Membrane.Location = New System.Drawing.Point(18, 98)
        Me.cboType_Membrane.Name = "cboType_Membrane"
        Me.cboType_Membrane.Size = New System.Drawing.Size(181, 21)
        Me.cboType_Membrane.TabIndex = 1
        '
        'txtMean_Membrane
        '
        Me.txtMean_Membrane.Location = New System.Drawing.Point(74, 133)
        Me.txtMean_Membrane.Name = "txtMean_Membrane"
        Me.txtMean_Membrane.Size = New System.Drawing.Size(61, 20)
        Me.txtMean_Membrane.TabIndex = 3
        '
        'txtStdDev_Membrane
        '
        Me.txtStdDev_Membrane.Location = New System.Drawing.Point(74, 160)
        Me.txtStdDev_Membrane.Name = "txtStdDev_Membrane"
        Me.txtStdDev_Membrane.Size = New System.Drawing.Size(61, 20)
        Me.txtStdDev_Membrane.TabIndex = 9
        '
        'lblSpmFile
        '
        Me.lblSpmFile.AutoSize = True
        Me.lblSpmFile.Location = New System.Drawing.Point(6, 28)
        Me.lblSpmFile.Name = "lblSpmFile"
        Me.lblSpmFile.Size = New System.Drawing.Size(74, 13)
        Me.lblSpmFile.TabIndex = 10
        Me.lblSpmFile.Text = "Spectrum File:"
        '
        'chkPlotSpm
        '
        Me.chkPlotSpm.AutoSize = True
        Me.chkPlotSpm.Enabled = False
        Me.chkPlotSpm.Location = New System.Drawing.Point(9, 199)
        Me.chkPlotSpm.Name = "chkPlotSpm"
        Me.chkPlotSpm.Size = New System.Drawing.Size(75, 17)
        Me.chkPlotSpm.TabIndex = 9
        Me.chkPlotSpm.Text = "Plot Visual"
        Me.chkPlotSpm.UseVisualStyleBackColor = True
        Me.chkPlotSpm.Visible = False
        '
        'cmdSpmBrowse
        '
        Me.cmdSpmBrowse.Location = New System.Drawing.Point(131, 23)
        Me.cmdSpmBrowse.Name = "cmdSpmBrowse"
        Me.cmdSpmBrowse.Size = New System.Drawing.Size(68, 22)
        Me.cmdSpmBrowse.TabIndex = 6
        Me.cmdSpmBrowse.Text = "Browse..."
        Me.cmdSpmBrowse.UseVisualStyleBackColor = True
        '
        'fraSpm
        '
        Me.fraSpm.Controls.Add(Me.radSpmWeibull)
        Me.fraSpm.Controls.Add(Me.radSpmFile)
        Me.fraSpm.Location = New System.Drawing.Point(14, 78)
        Me.fraSpm.Name = "fraSpm"
        Me.fraSpm.Size = New System.Drawing.Size(185, 64)
        Me.fraSpm.TabIndex = 0
        Me.fraSpm.TabStop = False
        Me.fraSpm.Text = "Spectrum"
        Me.fraSpm.Visible = False
        '
        'radSpmWeibull
        '
        Me.radSpmWeibull.AutoSize = True
        Me.radSpmWeibull.Location = New System.Drawing.Point(17, 39)
        Me.radSpmWeibull.Name = "radSpmWeibull"
        Me.radSpmWeibull.Size = New System.Drawing.Size(60, 17)
        Me.radSpmWeibull.TabIndex = 1
        Me.radSpmWeibull.TabStop = True
        Me.radSpmWeibull.Text = "Weibull"
        Me.radSpmWeibull.UseVisualStyleBackColor = True
        '
        'radSpmFile
        '
        Me.radSpmFile.AutoSize = True
        Me.radSpmFile.Location = New System.Drawing.Point(17, 19)
        Me.radSpmFile.Name = "radSpmFile"
        Me.radSpmFile.Size = New System.Drawing.Size(41, 17)
        Me.radSpmFile.TabIndex = 0
        Me.radSpmFile.TabStop = True
        Me.radSpmFile.Text = "File"
        Me.radSpmFile.UseVisualStyleBackColor = True
        '
        'lblSpmBins
        '
        Me.lblSpmBins.Location = New System.Drawing.Point(84, 196)
        Me.lblSpmBins.Name = "lblSpmBins"
        Me.lblSpmBins.Size = New System.Drawing.Size(58, 20)
        Me.lblSpmBins.TabIndex = 7
        Me.lblSpmBins.Text = "No. Bins:"
        Me.lblSpmBins.Visible = False
        '
        'lblSpmScale
        '
        Me.lblSpmScale.Location = New System.Drawing.Point(84, 171)
        Me.lblSpmScale.Name = "lblSpmScale"
        Me.lblSpmScale.Size = New System.Drawing.Size(58, 20)
        Me.lblSpmScale.TabIndex = 3
        Me.lblSpmScale.Text = "Scale, K:"
        Me.lblSpmScale.Visible = False
        '
        'txtSpmBins
        '
        Me.txtSpmBins.Location = New System.Drawing.Point(150, 196)
        Me.txtSpmBins.Name = "txtSpmBins"
        Me.txtSpmBins.Size = New System.Drawing.Size(61, 20)
        Me.txtSpmBins.TabIndex = 8
        Me.txtSpmBins.Visible = False
        '
        'txtSpmScale
        '
        Me.txtSpmScale.Location = New System.Drawing.Point(150, 171)
        Me.txtSpmScale.Name = "txtSpmScale"
        Me.txtSpmScale.Size = New System.Drawing.Size(61, 20)
        Me.txtSpmScale.TabIndex = 4
        Me.txtSpmScale.Visible = False
        '
        'txtSpmShape
        '
        Me.txtSpmShape.Location = New System.Drawing.Point(150, 145)
        Me.txtSpmShape.Name = "txtSpmShape"
        Me.txtSpmShape.Size = New System.Drawing.Size(61, 20)
        Me.txtSpmShape.TabIndex = 2
        Me.txtSpmShape.Visible = False
        '
        'lblSpmShape
        '
        Me.lblSpmShape.Location = New System.Drawing.Point(84, 145)
        Me.lblSpmShape.Name = "lblSpmShape"
        Me.lblSpmShape.Size = New System.Drawing.Size(60, 19)
        Me.lblSpmShape.TabIndex = 1
        Me.lblSpmShape.Text = "Shape, λ :"
        Me.lblSpmShape.Visible = False
        '
        'txtSpmFile
        '
        Me.txtSpmFile.Location = New System.Drawing.Point(9, 56)
        Me.txtSpmFile.Name = "txtSpmFile"
        Me.txtSpmFile.Size = New System.Drawing.Size(190, 20)
        Me.txtSpmFile.TabIndex = 5
        '
        'tabMtlProperties
        '
        Me.tabMtlProperties.BackColor = System.Drawing.Color.White
        Me.tabMtlProperties.Controls.Add(Me.fraPDMtl)
        Me.tabMtlProperties.Controls.Add(Me.fraWeldMetal)
        Me.tabMtlProperties.Controls.Add(Me.fraBaseMetal)
        Me.tabMtlProperties.Controls.Add(Me.fraMtlFtg)
        Me.tabMtlProperties.Location = New System.Drawing.Point(4, 22)
        Me.tabMtlProperties.Name = "tabMtlProperties"
        Me.tabMtlProperties.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMtlProperties.Size = New System.Drawing.Size(885, 546)
        Me.tabMtlProperties.TabIndex = 3
        Me.tabMtlProperties.Text = "Material Properties"
        '
        'fraPDMtl
        '
        Me.fraPDMtl.Controls.Add(Me.txtPoisson)
        Me.fraPDMtl.Controls.Add(Me.txtYoungMod)
        Me.fraPDMtl.Controls.Add(Me.lblPoisson)
        Me.fraPDMtl.Controls.Add(Me.lblYoungMod)
        Me.fraPDMtl.Controls.Add(Me.lblUnitsYoungMod)
        Me.fraPDMtl.Location = New System.Drawing.Point(9, 276)
        Me.fraPDMtl.Name = "fraPDMtl"
        Me.fraPDMtl.Size = New System.Drawing.Size(295, 83)
        Me.fraPDMtl.TabIndex = 2
        Me.fraPDMtl.TabStop = False
        Me.fraPDMtl.Text = "Fracture Materials:"
        '
        'txtPoisson
        '
        Me.txtPoisson.AcceptsReturn = True
        Me.txtPoisson.BackColor = System.Drawing.SystemColors.Window
        Me.txtPoisson.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPoisson.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPoisson.Location = New System.Drawing.Point(106, 52)
        Me.txtPoisson.MaxLength = 0
        Me.txtPoisson.Name = "txtPoisson"
        Me.txtPoisson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPoisson.Size = New System.Drawing.Size(72, 20)
        Me.txtPoisson.TabIndex = 4
        Me.txtPoisson.Text = "0"
        Me.txtPoisson.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtYoungMod
        '
        Me.txtYoungMod.AcceptsReturn = True
        Me.txtYoungMod.BackColor = System.Drawing.SystemColors.Window
        Me.txtYoungMod.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtYoungMod.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtYoungMod.Location = New System.Drawing.Point(106, 26)
        Me.txtYoungMod.MaxLength = 0
        Me.txtYoungMod.Name = "txtYoungMod"
        Me.txtYoungMod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtYoungMod.Size = New System.Drawing.Size(72, 20)
        Me.txtYoungMod.TabIndex = 1
        Me.txtYoungMod.Text = "0"
        Me.txtYoungMod.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblPoisson
        '
        Me.lblPoisson.BackColor = System.Drawing.Color.Transparent
        Me.lblPoisson.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPoisson.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPoisson.Location = New System.Drawing.Point(9, 54)
        Me.lblPoisson.Name = "lblPoisson"
        Me.lblPoisson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPoisson.Size = New System.Drawing.Size(95, 17)
        Me.lblPoisson.TabIndex = 3
        Me.lblPoisson.Text = "Poisson's Ratio:"
        '
        'lblYoungMod
        '
        Me.lblYoungMod.BackColor = System.Drawing.Color.Transparent
        Me.lblYoungMod.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblYoungMod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYoungMod.Location = New System.Drawing.Point(9, 28)
        Me.lblYoungMod.Name = "lblYoungMod"
        Me.lblYoungMod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblYoungMod.Size = New System.Drawing.Size(95, 17)
        Me.lblYoungMod.TabIndex = 0
        Me.lblYoungMod.Text = "Young's Modulus:"
        '
        'lblUnitsYoungMod
        '
        Me.lblUnitsYoungMod.BackColor = System.Drawing.Color.Transparent
        Me.lblUnitsYoungMod.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnitsYoungMod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnitsYoungMod.Location = New System.Drawing.Point(184, 28)
        Me.lblUnitsYoungMod.Name = "lblUnitsYoungMod"
        Me.lblUnitsYoungMod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUnitsYoungMod.Size = New System.Drawing.Size(32, 17)
        Me.lblUnitsYoungMod.TabIndex = 2
        Me.lblUnitsYoungMod.Text = "MPa"
        '
        'fraWeldMetal
        '
        Me.fraWeldMetal.Controls.Add(Me.txtMatNameWM)
        Me.fraWeldMetal.Controls.Add(Me.lblMatNameWM)
        Me.fraWeldMetal.Controls.Add(Me.fraCTODWM)
        Me.fraWeldMetal.Controls.Add(Me.fraUTSWM)
        Me.fraWeldMetal.Controls.Add(Me.fraYSWM)
        Me.fraWeldMetal.Location = New System.Drawing.Point(310, 276)
        Me.fraWeldMetal.Name = "fraWeldMetal"
        Me.fraWeldMetal.Size = New System.Drawing.Size(564, 267)
        Me.fraWeldMetal.TabIndex = 3
        Me.fraWeldMetal.TabStop = False
        Me.fraWeldMetal.Text = "Weld Metal"
        '
        'txtMatNameWM
        '
        Me.txtMatNameWM.Location = New System.Drawing.Point(94, 18)
        Me.txtMatNameWM.Name = "txtMatNameWM"
        Me.txtMatNameWM.Size = New System.Drawing.Size(124, 20)
        Me.txtMatNameWM.TabIndex = 1
        '
        'lblMatNameWM
        '
        Me.lblMatNameWM.AutoSize = True
        Me.lblMatNameWM.Location = New System.Drawing.Point(17, 22)
        Me.lblMatNameWM.Name = "lblMatNameWM"
        Me.lblMatNameWM.Size = New System.Drawing.Size(78, 13)
        Me.lblMatNameWM.TabIndex = 0
        Me.lblMatNameWM.Text = "Material Name:"
        '
        'fraCTODWM
        '
        Me.fraCTODWM.Controls.Add(Me.lblUnitsMean_CTODWM)
        Me.fraCTODWM.Controls.Add(Me.chkPlot_CTODWM)
        Me.fraCTODWM.Controls.Add(Me.lblUnitsStdDev_CTODWM)
        Me.fraCTODWM.Controls.Add(Me.lblMean_CTODWM)
        Me.fraCTODWM.Controls.Add(Me.lblStdDev_CTODWM)
        Me.fraCTODWM.Controls.Add(Me.lblCTODWM)
        Me.fraCTODWM.Controls.Add(Me.txtMean_CTODWM)
        Me.fraCTODWM.Controls.Add(Me.txtStdDev_CTODWM)
        Me.fraCTODWM.Controls.Add(Me.txtCTODWM)
        Me.fraCTODWM.Controls.Add(Me.fraTypeCTODWM)
        Me.fraCTODWM.Controls.Add(Me.cboType_CTODWM)
        Me.fraCTODWM.Controls.Add(Me.lblUnitsCTODWM)
        Me.fraCTODWM.Location = New System.Drawing.Point(378, 46)
        Me.fraCTODWM.Name = "fraCTODWM"
        Me.fraCTODWM.Size = New System.Drawing.Size(179, 213)
        Me.fraCTODWM.TabIndex = 4
        Me.fraCTODWM.TabStop = False
        Me.fraCTODWM.Text = "Fracture Mtl: Toughness, CTOD"
        '
        'lblUnitsMean_CTODWM
        '
        Me.lblUnitsMean_CTODWM.Location = New System.Drawing.Point(143, 134)
        Me.lblUnitsMean_CTODWM.Name = "lblUnitsMean_CTODWM"
        Me.lblUnitsMean_CTODWM.Size = New System.Drawing.Size(23, 20)
        Me.lblUnitsMean_CTODWM.TabIndex = 7
        Me.lblUnitsMean_CTODWM.Text = "mm"
        '
        'chkPlot_CTODWM
        '
        Me.chkPlot_CTODWM.AutoSize = True
        Me.chkPlot_CTODWM.Enabled = False
        Me.chkPlot_CTODWM.Location = New System.Drawing.Point(12, 190)
        Me.chkPlot_CTODWM.Name = "chkPlot_CTODWM"
        Me.chkPlot_CTODWM.Size = New System.Drawing.Size(75, 17)
        Me.chkPlot_CTODWM.TabIndex = 11
        Me.chkPlot_CTODWM.Text = "Plot Visual"
        Me.chkPlot_CTODWM.UseVisualStyleBackColor = True
        '
        'lblUnitsStdDev_CTODWM
        '
        Me.lblUnitsStdDev_CTODWM.Location = New System.Drawing.Point(143, 158)
        Me.lblUnitsStdDev_CTODWM.Name = "lblUnitsStdDev_CTODWM"
        Me.lblUnitsStdDev_CTODWM.Size = New System.Drawing.Size(23, 20)
        Me.lblUnitsStdDev_CTODWM.TabIndex = 10
        Me.lblUnitsStdDev_CTODWM.Text = "mm"
        '
        'lblMean_CTODWM
        '
        Me.lblMean_CTODWM.Location = New System.Drawing.Point(9, 134)
        Me.lblMean_CTODWM.Name = "lblMean_CTODWM"
        Me.lblMean_CTODWM.Size = New System.Drawing.Size(84, 19)
        Me.lblMean_CTODWM.TabIndex = 2
        Me.lblMean_CTODWM.Text = "Mean:"
        '
        'lblStdDev_CTODWM
        '
        Me.lblStdDev_CTODWM.Location = New System.Drawing.Point(9, 160)
        Me.lblStdDev_CTODWM.Name = "lblStdDev_CTODWM"
        Me.lblStdDev_CTODWM.Size = New System.Drawing.Size(84, 20)
        Me.lblStdDev_CTODWM.TabIndex = 8
        Me.lblStdDev_CTODWM.Text = "Std Dev:"
        '
        'lblCTODWM
        '
        Me.lblCTODWM.Location = New System.Drawing.Point(9, 143)
        Me.lblCTODWM.Name = "lblCTODWM"
        Me.lblCTODWM.Size = New System.Drawing.Size(84, 20)
        Me.lblCTODWM.TabIndex = 5
        Me.lblCTODWM.Text = "CTOD:"
        '
        'txtMean_CTODWM
        '
        Me.txtMean_CTODWM.Location = New System.Drawing.Point(99, 133)
        Me.txtMean_CTODWM.Name = "txtMean_CTODWM"
        Me.txtMean_CTODWM.Size = New System.Drawing.Size(42, 20)
        Me.txtMean_CTODWM.TabIndex = 3
        '
        'txtStdDev_CTODWM
        '
        Me.txtStdDev_CTODWM.Location = New System.Drawing.Point(99, 160)
        Me.txtStdDev_CTODWM.Name = "txtStdDev_CTODWM"
        Me.txtStdDev_CTODWM.Size = New System.Drawing.Size(42, 20)
        Me.txtStdDev_CTODWM.TabIndex = 9
        '
        'txtCTODWM
        '
        Me.txtCTODWM.Location = New System.Drawing.Point(99, 143)
        Me.txtCTODWM.Name = "txtCTODWM"
        Me.txtCTODWM.Size = New System.Drawing.Size(42, 20)
        Me.txtCTODWM.TabIndex = 6
        '
        'fraTypeCTODWM
        '
        Me.fraTypeCTODWM.Controls.Add(Me.radProb_CTODWM)
        Me.fraTypeCTODWM.Controls.Add(Me.radDeter_CTODWM)
        Me.fraTypeCTODWM.Location = New System.Drawing.Point(6, 19)
        Me.fraTypeCTODWM.Name = "fraTypeCTODWM"
        Me.fraTypeCTODWM.Size = New System.Drawing.Size(167, 64)
        Me.fraTypeCTODWM.TabIndex = 0
        Me.fraTypeCTODWM.TabStop = False
        Me.fraTypeCTODWM.Text = "Parameter Type"
        '
        'radProb_CTODWM
        '
        Me.radProb_CTODWM.AutoSize = True
        Me.radProb_CTODWM.Location = New System.Drawing.Point(19, 39)
        Me.radProb_CTODWM.Name = "radProb_CTODWM"
        Me.radProb_CTODWM.Size = New System.Drawing.Size(81, 17)
        Me.radProb_CTODWM.TabIndex = 1
        Me.radProb_CTODWM.TabStop = True
        Me.radProb_CTODWM.Text = "Probabilistic"
        Me.radProb_CTODWM.UseVisualStyleBackColor = True
        '
        'radDeter_CTODWM
        '
        Me.radDeter_CTODWM.AutoSize = True
        Me.radDeter_CTODWM.Location = New System.Drawing.Point(19, 19)
        Me.radDeter_CTODWM.Name = "radDeter_CTODWM"
        Me.radDeter_CTODWM.Size = New System.Drawing.Size(85, 17)
        Me.radDeter_CTODWM.TabIndex = 0
        Me.radDeter_CTODWM.TabStop = True
        Me.radDeter_CTODWM.Text = "Deterministic"
        Me.radDeter_CTODWM.UseVisualStyleBackColor = True
        '
        'cboType_CTODWM
        '
        Me.cboType_CTODWM.FormattingEnabled = True
        Me.cboType_CTODWM.Items.AddRange(New Object() {"Normal", "LogNormal", "Weibull", "Uniform"})
        Me.cboType_CTODWM.Location = New System.Drawing.Point(12, 98)
        Me.cboType_CTODWM.Name = "cboType_CTODWM"
        Me.cboType_CTODWM.Size = New System.Drawing.Size(154, 21)
        Me.cboType_CTODWM.TabIndex = 1
        '
        'lblUnitsCTODWM
        '
        Me.lblUnitsCTODWM.Location = New System.Drawing.Point(143, 143)
        Me.lblUnitsCTODWM.Name = "lblUnitsCTODWM"
        Me.lblUnitsCTODWM.Size = New System.Drawing.Size(23, 20)
        Me.lblUnitsCTODWM.TabIndex = 0
        Me.lblUnitsCTODWM.Text = "mm"
        '
        'fraUTSWM
        '
        Me.fraUTSWM.Controls.Add(Me.lblUTSWM)
        Me.fraUTSWM.Controls.Add(Me.chkPlot_UTSWM)
        Me.fraUTSWM.Controls.Add(Me.cboType_UTSWM)
        Me.fraUTSWM.Controls.Add(Me.lblMean_UTSWM)
        Me.fraUTSWM.Controls.Add(Me.lblStdDev_UTSWM)
        Me.fraUTSWM.Controls.Add(Me.txtMean_UTSWM)
        Me.fraUTSWM.Controls.Add(Me.txtStdDev_UTSWM)
        Me.fraUTSWM.Controls.Add(Me.txtUTSWM)
        Me.fraUTSWM.Controls.Add(Me.fraParam_UTSWM)
        Me.fraUTSWM.Location = New System.Drawing.Point(193, 46)
        Me.fraUTSWM.Name = "fraUTSWM"
        Me.fraUTSWM.Size = New System.Drawing.Size(179, 213)
        Me.fraUTSWM.TabIndex = 3
        Me.fraUTSWM.TabStop = False
        Me.fraUTSWM.Text = "YS/UTS Ratio"
        Me.fraUTSWM.UseCompatibleTextRendering = True
        '
        'lblUTSWM
        '
        Me.lblUTSWM.Location = New System.Drawing.Point(12, 143)
        Me.lblUTSWM.Name = "lblUTSWM"
        Me.lblUTSWM.Size = New System.Drawing.Size(79, 21)
        Me.lblUTSWM.TabIndex = 5
        Me.lblUTSWM.Text = "YS/UTS:"
        '
        'chkPlot_UTSWM
        '
        Me.chkPlot_UTSWM.AutoSize = True
        Me.chkPlot_UTSWM.Enabled = False
        Me.chkPlot_UTSWM.Location = New System.Drawing.Point(16, 190)
        Me.chkPlot_UTSWM.Name = "chkPlot_UTSWM"
        Me.chkPlot_UTSWM.Size = New System.Drawing.Size(75, 17)
        Me.chkPlot_UTSWM.TabIndex = 11
        Me.chkPlot_UTSWM.Text = "Plot Visual"
        Me.chkPlot_UTSWM.UseVisualStyleBackColor = True
        '
        'cboType_UTSWM
        '
        Me.cboType_UTSWM.FormattingEnabled = True
        Me.cboType_UTSWM.Items.AddRange(New Object() {"Normal", "LogNormal", "Weibull", "Uniform"})
        Me.cboType_UTSWM.Location = New System.Drawing.Point(15, 98)
        Me.cboType_UTSWM.Name = "cboType_UTSWM"
        Me.cboType_UTSWM.Size = New System.Drawing.Size(154, 21)
        Me.cboType_UTSWM.TabIndex = 1
        '
        'lblMean_UTSWM
        '
        Me.lblMean_UTSWM.Location = New System.Drawing.Point(12, 133)
        Me.lblMean_UTSWM.Name = "lblMean_UTSWM"
        Me.lblMean_UTSWM.Size = New System.Drawing.Size(79, 20)
        Me.lblMean_UTSWM.TabIndex = 2
        Me.lblMean_UTSWM.Text = "Mean:"
        '
        'lblStdDev_UTSWM
        '
        Me.lblStdDev_UTSWM.Location = New System.Drawing.Point(12, 160)
        Me.lblStdDev_UTSWM.Name = "lblStdDev_UTSWM"
        Me.lblStdDev_UTSWM.Size = New System.Drawing.Size(79, 21)
        Me.lblStdDev_UTSWM.TabIndex = 8
        Me.lblStdDev_UTSWM.Text = "Std Dev:"
        '
        'txtMean_UTSWM
        '
        Me.txtMean_UTSWM.Location = New System.Drawing.Point(97, 133)
        Me.txtMean_UTSWM.Name = "txtMean_UTSWM"
        Me.txtMean_UTSWM.Size = New System.Drawing.Size(42, 20)
        Me.txtMean_UTSWM.TabIndex = 3
        '
        'txtStdDev_UTSWM
        '
        Me.txtStdDev_UTSWM.Location = New System.Drawing.Point(97, 160)
        Me.txtStdDev_UTSWM.Name = "txtStdDev_UTSWM"
        Me.txtStdDev_UTSWM.Size = New System.Drawing.Size(42, 20)
        Me.txtStdDev_UTSWM.TabIndex = 9
        '
        'txtUTSWM
        '
        Me.txtUTSWM.Location = New System.Drawing.Point(97, 143)
        Me.txtUTSWM.Name = "txtUTSWM"
        Me.txtUTSWM.Size = New System.Drawing.Size(42, 20)
        Me.txtUTSWM.TabIndex = 6
        '
        'fraParam_UTSWM
        '
        Me.fraParam_UTSWM.Controls.Add(Me.radProb_UTSWM)
        Me.fraParam_UTSWM.Controls.Add(Me.radDeter_UTSWM)
        Me.fraParam_UTSWM.Location = New System.Drawing.Point(7, 19)
        Me.fraParam_UTSWM.Name = "fraParam_UTSWM"
        Me.fraParam_UTSWM.Size = New System.Drawing.Size(167, 64)
        Me.fraParam_UTSWM.TabIndex = 0
        Me.fraParam_UTSWM.TabStop = False
        Me.fraParam_UTSWM.Text = "Parameter Type"
        '
        'radProb_UTSWM
        '
        Me.radProb_UTSWM.AutoSize = True
        Me.radProb_UTSWM.Location = New System.Drawing.Point(17, 39)
        Me.radProb_UTSWM.Name = "radProb_UTSWM"
        Me.radProb_UTSWM.Size = New System.Drawing.Size(81, 17)
        Me.radProb_UTSWM.TabIndex = 1
        Me.radProb_UTSWM.TabStop = True
        Me.radProb_UTSWM.Text = "Probabilistic"
        Me.radProb_UTSWM.UseVisualStyleBackColor = True
        '
        'radDeter_UTSWM
        '
        Me.radDeter_UTSWM.AutoSize = True
        Me.radDeter_UTSWM.Location = New System.Drawing.Point(17, 19)
        Me.radDeter_UTSWM.Name = "radDeter_UTSWM"
        Me.radDeter_UTSWM.Size = New System.Drawing.Size(85, 17)
        Me.radDeter_UTSWM.TabIndex = 0
        Me.radDeter_UTSWM.TabStop = True
        Me.radDeter_UTSWM.Text = "Deterministic"
        Me.radDeter_UTSWM.UseVisualStyleBackColor = True
        '
        'fraYSWM
        '
        Me.fraYSWM.Controls.Add(Me.chkPlot_YSWM)
        Me.fraYSWM.Controls.Add(Me.cboType_YSWM)
        Me.fraYSWM.Controls.Add(Me.lblUnitsMean_YSWM)
        Me.fraYSWM.Controls.Add(Me.lblUnitsStdDev_YSWM)
        Me.fraYSWM.Controls.Add(Me.lblUnitsYSWM)
        Me.fraYSWM.Controls.Add(Me.lblMean_YSWM)
        Me.fraYSWM.Controls.Add(Me.lblStdDev_YSWM)
        Me.fraYSWM.Controls.Add(Me.txtMean_YSWM)
        Me.fraYSWM.Controls.Add(Me.txtStdDev_YSWM)
        Me.fraYSWM.Controls.Add(Me.txtYSWM)
        Me.fraYSWM.Controls.Add(Me.fraParam_YSWM)
        Me.fraYSWM.Controls.Add(Me.lblYSWM)
        Me.fraYSWM.Location = New System.Drawing.Point(8, 46)
        Me.fraYSWM.Name = "fraYSWM"
        Me.fraYSWM.Size = New System.Drawing.Size(179, 213)
        Me.fraYSWM.TabIndex = 2
        Me.fraYSWM.TabStop = False
        Me.fraYSWM.Text = "Yield Strength"
        '
        'chkPlot_YSWM
        '
        Me.chkPlot_YSWM.AutoSize = True
        Me.chkPlot_YSWM.Enabled = False
        Me.chkPlot_YSWM.Location = New System.Drawing.Point(12, 190)
        Me.chkPlot_YSWM.Name = "chkPlot_YSWM"
        Me.chkPlot_YSWM.Size = New System.Drawing.Size(75, 17)
        Me.chkPlot_YSWM.TabIndex = 11
        Me.chkPlot_YSWM.Text = "Plot Visual"
        Me.chkPlot_YSWM.UseVisualStyleBackColor = True
        '
        'cboType_YSWM
        '
        Me.cboType_YSWM.FormattingEnabled = True
        Me.cboType_YSWM.Items.AddRange(New Object() {"Normal", "LogNormal", "Weibull", "Uniform"})
        Me.cboType_YSWM.Location = New System.Drawing.Point(12, 98)
        Me.cboType_YSWM.Name = "cboType_YSWM"
        Me.cboType_YSWM.Size = New System.Drawing.Size(154, 21)
        Me.cboType_YSWM.TabIndex = 1
        '
        'lblUnitsMean_YSWM
        '
        Me.lblUnitsMean_YSWM.Location = New System.Drawing.Point(141, 133)
        Me.lblUnitsMean_YSWM.Name = "lblUnitsMean_YSWM"
        Me.lblUnitsMean_YSWM.Size = New System.Drawing.Size(33, 20)
        Me.lblUnitsMean_YSWM.TabIndex = 4
        Me.lblUnitsMean_YSWM.Text = "MPa"
        '
        'lblUnitsStdDev_YSWM
        '
        Me.lblUnitsStdDev_YSWM.Location = New System.Drawing.Point(141, 160)
        Me.lblUnitsStdDev_YSWM.Name = "lblUnitsStdDev_YSWM"
        Me.lblUnitsStdDev_YSWM.Size = New System.Drawing.Size(33, 20)
        Me.lblUnitsStdDev_YSWM.TabIndex = 10
        Me.lblUnitsStdDev_YSWM.Text = "MPa"
        '
        'lblUnitsYSWM
        '
        Me.lblUnitsYSWM.Location = New System.Drawing.Point(141, 143)
        Me.lblUnitsYSWM.Name = "lblUnitsYSWM"
        Me.lblUnitsYSWM.Size = New System.Drawing.Size(33, 20)
        Me.lblUnitsYSWM.TabIndex = 7
        Me.lblUnitsYSWM.Text = "MPa"
        '
        'lblMean_YSWM
        '
        Me.lblMean_YSWM.Location = New System.Drawing.Point(9, 133)
        Me.lblMean_YSWM.Name = "lblMean_YSWM"
        Me.lblMean_YSWM.Size = New System.Drawing.Size(88, 19)
        Me.lblMean_YSWM.TabIndex = 2
        Me.lblMean_YSWM.Text = "Mean:"
        '
        'lblStdDev_YSWM
        '
        Me.lblStdDev_YSWM.Location = New System.Drawing.Point(9, 160)
        Me.lblStdDev_YSWM.Name = "lblStdDev_YSWM"
        Me.lblStdDev_YSWM.Size = New System.Drawing.Size(88, 20)
        Me.lblStdDev_YSWM.TabIndex = 8
        Me.lblStdDev_YSWM.Text = "Std Dev:"
        '
        'txtMean_YSWM
        '
        Me.txtMean_YSWM.Location = New System.Drawing.Point(98, 133)
        Me.txtMean_YSWM.Name = "txtMean_YSWM"
        Me.txtMean_YSWM.Size = New System.Drawing.Size(42, 20)
        Me.txtMean_YSWM.TabIndex = 3
        '
        'txtStdDev_YSWM
        '
        Me.txtStdDev_YSWM.Location = New System.Drawing.Point(98, 160)
        Me.txtStdDev_YSWM.Name = "txtStdDev_YSWM"
        Me.txtStdDev_YSWM.Size = New System.Drawing.Size(42, 20)
        Me.txtStdDev_YSWM.TabIndex = 9
        '
        'txtYSWM
        '
        Me.txtYSWM.Location = New System.Drawing.Point(98, 143)
        Me.txtYSWM.Name = "txtYSWM"
        Me.txtYSWM.Size = New System.Drawing.Size(42, 20)
        Me.txtYSWM.TabIndex = 6
        '
        'fraParam_YSWM
        '
        Me.fraParam_YSWM.Controls.Add(Me.radProb_YSWM)
        Me.fraParam_YSWM.Controls.Add(Me.radDeter_YSWM)
        Me.fraParam_YSWM.Location = New System.Drawing.Point(7, 19)
        Me.fraParam_YSWM.Name = "fraParam_YSWM"
        Me.fraParam_YSWM.Size = New System.Drawing.Size(167, 64)
        Me.fraParam_YSWM.TabIndex = 0
        Me.fraParam_YSWM.TabStop = False
        Me.fraParam_YSWM.Text = "Parameter Type"
        '
        'radProb_YSWM
        '
        Me.radProb_YSWM.AutoSize = True
        Me.radProb_YSWM.Location = New System.Drawing.Point(17, 39)
        Me.radProb_YSWM.Name = "radProb_YSWM"
        Me.radProb_YSWM.Size = New System.Drawing.Size(81, 17)
        Me.radProb_YSWM.TabIndex = 1
        Me.radProb_YSWM.TabStop = True
	End Sub
End Class

Partial Class frmProbabilistic
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        '
        'radDeter_WeldW
        '
        Me.radDeter_WeldW.Location = New System.Drawing.Point(17, 19)
        Me.radDeter_WeldW.Name = "radDeter_WeldW"
        Me.radDeter_WeldW.Size = New System.Drawing.Size(85, 17)
        Me.radDeter_WeldW.TabIndex = 0
        Me.radDeter_WeldW.TabStop = True
        Me.radDeter_WeldW.Text = "Deterministic"
        Me.radDeter_WeldW.UseVisualStyleBackColor = True
        '
        'fraSCFs
        '
        Me.fraSCFs.Controls.Add(Me.fraKM)
        Me.fraSCFs.Controls.Add(Me.fraKTM)
        Me.fraSCFs.Location = New System.Drawing.Point(16, 253)
        Me.fraSCFs.Name = "fraSCFs"
        Me.fraSCFs.Size = New System.Drawing.Size(595, 270)
        Me.fraSCFs.TabIndex = 4
        Me.fraSCFs.TabStop = False
        Me.fraSCFs.Text = "Stress Concentration Factors"
        '
        'fraKM
        '
        Me.fraKM.Controls.Add(Me.chkPlot_km)
        Me.fraKM.Controls.Add(Me.fraParam_km)
        Me.fraKM.Controls.Add(Me.lblMean_km)
        Me.fraKM.Controls.Add(Me.lblStdDev_km)
        Me.fraKM.Controls.Add(Me.cboType_km)
        Me.fraKM.Controls.Add(Me.txtMean_km)
        Me.fraKM.Controls.Add(Me.txtStdDev_km)
        Me.fraKM.Controls.Add(Me.txt_km)
        Me.fraKM.Controls.Add(Me.lbl_km)
        Me.fraKM.Location = New System.Drawing.Point(405, 23)
        Me.fraKM.Name = "fraKM"
        Me.fraKM.Size = New System.Drawing.Size(179, 241)
        Me.fraKM.TabIndex = 1
        Me.fraKM.TabStop = False
        Me.fraKM.Text = "Misalignment / Shape SCF"
        '
        'chkPlot_km
        '
        Me.chkPlot_km.AutoSize = True
        Me.chkPlot_km.Enabled = False
        Me.chkPlot_km.Location = New System.Drawing.Point(15, 207)
        Me.chkPlot_km.Name = "chkPlot_km"
        Me.chkPlot_km.Size = New System.Drawing.Size(75, 17)
        Me.chkPlot_km.TabIndex = 8
        Me.chkPlot_km.Text = "Plot Visual"
        Me.chkPlot_km.UseVisualStyleBackColor = True
        '
        'fraParam_km
        '
        Me.fraParam_km.Controls.Add(Me.radProb_km)
        Me.fraParam_km.Controls.Add(Me.radDeter_km)
        Me.fraParam_km.Location = New System.Drawing.Point(7, 19)
        Me.fraParam_km.Name = "fraParam_km"
        Me.fraParam_km.Size = New System.Drawing.Size(167, 64)
        Me.fraParam_km.TabIndex = 0
        Me.fraParam_km.TabStop = False
        Me.fraParam_km.Text = "Applied to Bending Stress Only"
        '
        'radProb_km
        '
        Me.radProb_km.AutoSize = True
        Me.radProb_km.Location = New System.Drawing.Point(10, 39)
        Me.radProb_km.Name = "radProb_km"
        Me.radProb_km.Size = New System.Drawing.Size(81, 17)
        Me.radProb_km.TabIndex = 1
        Me.radProb_km.TabStop = True
        Me.radProb_km.Text = "Probabilistic"
        Me.radProb_km.UseVisualStyleBackColor = True
        '
        'radDeter_km
        '
        Me.radDeter_km.AutoSize = True
        Me.radDeter_km.Location = New System.Drawing.Point(10, 19)
        Me.radDeter_km.Name = "radDeter_km"
        Me.radDeter_km.Size = New System.Drawing.Size(85, 17)
        Me.radDeter_km.TabIndex = 0
        Me.radDeter_km.TabStop = True
        Me.radDeter_km.Text = "Deterministic"
        Me.radDeter_km.UseVisualStyleBackColor = True
        '
        'lblMean_km
        '
        Me.lblMean_km.Location = New System.Drawing.Point(6, 136)
        Me.lblMean_km.Name = "lblMean_km"
        Me.lblMean_km.Size = New System.Drawing.Size(84, 19)
        Me.lblMean_km.TabIndex = 2
        Me.lblMean_km.Text = "Mean:"
        '
        'lblStdDev_km
        '
        Me.lblStdDev_km.Location = New System.Drawing.Point(6, 162)
        Me.lblStdDev_km.Name = "lblStdDev_km"
        Me.lblStdDev_km.Size = New System.Drawing.Size(84, 20)
        Me.lblStdDev_km.TabIndex = 6
        Me.lblStdDev_km.Text = "Std Dev:"
        '
        'cboType_km
        '
        Me.cboType_km.FormattingEnabled = True
        Me.cboType_km.Items.AddRange(New Object() {"Normal", "LogNormal", "Weibull", "Uniform"})
        Me.cboType_km.Location = New System.Drawing.Point(6, 99)
        Me.cboType_km.Name = "cboType_km"
        Me.cboType_km.Size = New System.Drawing.Size(166, 21)
        Me.cboType_km.TabIndex = 1
        '
        'txtMean_km
        '
        Me.txtMean_km.Location = New System.Drawing.Point(101, 136)
        Me.txtMean_km.Name = "txtMean_km"
        Me.txtMean_km.Size = New System.Drawing.Size(42, 20)
        Me.txtMean_km.TabIndex = 3
        '
        'txtStdDev_km
        '
        Me.txtStdDev_km.Location = New System.Drawing.Point(101, 162)
        Me.txtStdDev_km.Name = "txtStdDev_km"
        Me.txtStdDev_km.Size = New System.Drawing.Size(42, 20)
        Me.txtStdDev_km.TabIndex = 7
        '
        'txt_km
        '
        Me.txt_km.Location = New System.Drawing.Point(101, 151)
        Me.txt_km.Name = "txt_km"
        Me.txt_km.Size = New System.Drawing.Size(42, 20)
        Me.txt_km.TabIndex = 5
        '
        'lbl_km
        '
        Me.lbl_km.Location = New System.Drawing.Point(12, 151)
        Me.lbl_km.Name = "lbl_km"
        Me.lbl_km.Size = New System.Drawing.Size(84, 18)
        Me.lbl_km.TabIndex = 4
        Me.lbl_km.Text = "km"
        '
        'fraKTM
        '
        Me.fraKTM.Controls.Add(Me.chkPlot_ktb)
        Me.fraKTM.Controls.Add(Me.chkPlot_ktm)
        Me.fraKTM.Controls.Add(Me.lblStdDev_ktb)
        Me.fraKTM.Controls.Add(Me.txtStdDev_ktb)
        Me.fraKTM.Controls.Add(Me.lblMean_ktb)
        Me.fraKTM.Controls.Add(Me.txtMean_ktb)
        Me.fraKTM.Controls.Add(Me.cboType_ktb)
        Me.fraKTM.Controls.Add(Me.fraParam_ktb)
        Me.fraKTM.Controls.Add(Me.fraParam_ktm)
        Me.fraKTM.Controls.Add(Me.lblMean_ktm)
        Me.fraKTM.Controls.Add(Me.lblStdDev_ktm)
        Me.fraKTM.Controls.Add(Me.cboType_ktm)
        Me.fraKTM.Controls.Add(Me.txtMean_ktm)
        Me.fraKTM.Controls.Add(Me.txtStdDev_ktm)
        Me.fraKTM.Controls.Add(Me.lbl_ktm)
        Me.fraKTM.Controls.Add(Me.txt_ktm)
        Me.fraKTM.Controls.Add(Me.txt_ktb)
        Me.fraKTM.Controls.Add(Me.lbl_ktb)
        Me.fraKTM.Location = New System.Drawing.Point(12, 19)
        Me.fraKTM.Name = "fraKTM"
        Me.fraKTM.Size = New System.Drawing.Size(376, 241)
        Me.fraKTM.TabIndex = 0
        Me.fraKTM.TabStop = False
        Me.fraKTM.Text = "Gross Structural Discontinuity SCF"
        '
        'chkPlot_ktb
        '
        Me.chkPlot_ktb.AutoSize = True
        Me.chkPlot_ktb.Enabled = False
        Me.chkPlot_ktb.Location = New System.Drawing.Point(209, 207)
        Me.chkPlot_ktb.Name = "chkPlot_ktb"
        Me.chkPlot_ktb.Size = New System.Drawing.Size(75, 17)
        Me.chkPlot_ktb.TabIndex = 17
        Me.chkPlot_ktb.Text = "Plot Visual"
        Me.chkPlot_ktb.UseVisualStyleBackColor = True
        '
        'chkPlot_ktm
        '
        Me.chkPlot_ktm.AutoSize = True
        Me.chkPlot_ktm.Enabled = False
        Me.chkPlot_ktm.Location = New System.Drawing.Point(12, 207)
        Me.chkPlot_ktm.Name = "chkPlot_ktm"
        Me.chkPlot_ktm.Size = New System.Drawing.Size(75, 17)
        Me.chkPlot_ktm.TabIndex = 8
        Me.chkPlot_ktm.Text = "Plot Visual"
        Me.chkPlot_ktm.UseVisualStyleBackColor = True
        '
        'lblStdDev_ktb
        '
        Me.lblStdDev_ktb.Location = New System.Drawing.Point(206, 162)
        Me.lblStdDev_ktb.Name = "lblStdDev_ktb"
        Me.lblStdDev_ktb.Size = New System.Drawing.Size(84, 20)
        Me.lblStdDev_ktb.TabIndex = 15
        Me.lblStdDev_ktb.Text = "Std Dev:"
        '
        'txtStdDev_ktb
        '
        Me.txtStdDev_ktb.Location = New System.Drawing.Point(298, 162)
        Me.txtStdDev_ktb.Name = "txtStdDev_ktb"
        Me.txtStdDev_ktb.Size = New System.Drawing.Size(42, 20)
        Me.txtStdDev_ktb.TabIndex = 16
        '
        'lblMean_ktb
        '
        Me.lblMean_ktb.Location = New System.Drawing.Point(206, 136)
        Me.lblMean_ktb.Name = "lblMean_ktb"
        Me.lblMean_ktb.Size = New System.Drawing.Size(84, 19)
        Me.lblMean_ktb.TabIndex = 11
        Me.lblMean_ktb.Text = "Mean:"
        '
        'txtMean_ktb
        '
        Me.txtMean_ktb.Location = New System.Drawing.Point(298, 136)
        Me.txtMean_ktb.Name = "txtMean_ktb"
        Me.txtMean_ktb.Size = New System.Drawing.Size(42, 20)
        Me.txtMean_ktb.TabIndex = 12
        '
        'cboType_ktb
        '
        Me.cboType_ktb.FormattingEnabled = True
        Me.cboType_ktb.Items.AddRange(New Object() {"Normal", "LogNormal", "Weibull", "Uniform"})
        Me.cboType_ktb.Location = New System.Drawing.Point(204, 99)
        Me.cboType_ktb.Name = "cboType_ktb"
        Me.cboType_ktb.Size = New System.Drawing.Size(166, 21)
        Me.cboType_ktb.TabIndex = 10
        '
        'fraParam_ktb
        '
        Me.fraParam_ktb.Controls.Add(Me.radProb_ktb)
        Me.fraParam_ktb.Controls.Add(Me.radDeter_ktb)
        Me.fraParam_ktb.Location = New System.Drawing.Point(204, 19)
        Me.fraParam_ktb.Name = "fraParam_ktb"
        Me.fraParam_ktb.Size = New System.Drawing.Size(167, 64)
        Me.fraParam_ktb.TabIndex = 9
        Me.fraParam_ktb.TabStop = False
        Me.fraParam_ktb.Text = "Applied to Bending Stress"
        '
        'radProb_ktb
        '
        Me.radProb_ktb.AutoSize = True
        Me.radProb_ktb.Location = New System.Drawing.Point(17, 39)
        Me.radProb_ktb.Name = "radProb_ktb"
        Me.radProb_ktb.Size = New System.Drawing.Size(81, 17)
        Me.radProb_ktb.TabIndex = 1
        Me.radProb_ktb.TabStop = True
        Me.radProb_ktb.Text = "Probabilistic"
        Me.radProb_ktb.UseVisualStyleBackColor = True
        '
        'radDeter_ktb
        '
        Me.radDeter_ktb.AutoSize = True
        Me.radDeter_ktb.Location = New System.Drawing.Point(17, 19)
        Me.radDeter_ktb.Name = "radDeter_ktb"
        Me.radDeter_ktb.Size = New System.Drawing.Size(85, 17)
        Me.radDeter_ktb.TabIndex = 0
        Me.radDeter_ktb.TabStop = True
        Me.radDeter_ktb.Text = "Deterministic"
        Me.radDeter_ktb.UseVisualStyleBackColor = True
        '
        'fraParam_ktm
        '
        Me.fraParam_ktm.Controls.Add(Me.radProb_ktm)
        Me.fraParam_ktm.Controls.Add(Me.radDeter_ktm)
        Me.fraParam_ktm.Location = New System.Drawing.Point(6, 19)
        Me.fraParam_ktm.Name = "fraParam_ktm"
        Me.fraParam_ktm.Size = New System.Drawing.Size(167, 64)
        Me.fraParam_ktm.TabIndex = 0
        Me.fraParam_ktm.TabStop = False
        Me.fraParam_ktm.Text = "Applied to Membrane Stress"
        '
        'radProb_ktm
        '
        Me.radProb_ktm.AutoSize = True
        Me.radProb_ktm.Location = New System.Drawing.Point(19, 39)
        Me.radProb_ktm.Name = "radProb_ktm"
        Me.radProb_ktm.Size = New System.Drawing.Size(81, 17)
        Me.radProb_ktm.TabIndex = 1
        Me.radProb_ktm.TabStop = True
        Me.radProb_ktm.Text = "Probabilistic"
        Me.radProb_ktm.UseVisualStyleBackColor = True
        '
        'radDeter_ktm
        '
        Me.radDeter_ktm.AutoSize = True
        Me.radDeter_ktm.Location = New System.Drawing.Point(19, 19)
        Me.radDeter_ktm.Name = "radDeter_ktm"
        Me.radDeter_ktm.Size = New System.Drawing.Size(85, 17)
        Me.radDeter_ktm.TabIndex = 0
        Me.radDeter_ktm.TabStop = True
        Me.radDeter_ktm.Text = "Deterministic"
        Me.radDeter_ktm.UseVisualStyleBackColor = True
        '
        'lblMean_ktm
        '
        Me.lblMean_ktm.Location = New System.Drawing.Point(9, 136)
        Me.lblMean_ktm.Name = "lblMean_ktm"
        Me.lblMean_ktm.Size = New System.Drawing.Size(84, 19)
        Me.lblMean_ktm.TabIndex = 2
        Me.lblMean_ktm.Text = "Mean:"
        '
        'lblStdDev_ktm
        '
        Me.lblStdDev_ktm.Location = New System.Drawing.Point(9, 162)
        Me.lblStdDev_ktm.Name = "lblStdDev_ktm"
        Me.lblStdDev_ktm.Size = New System.Drawing.Size(84, 20)
        Me.lblStdDev_ktm.TabIndex = 6
        Me.lblStdDev_ktm.Text = "Std Dev:"
        '
        'cboType_ktm
        '
        Me.cboType_ktm.FormattingEnabled = True
        Me.cboType_ktm.Items.AddRange(New Object() {"Normal", "LogNormal", "Weibull", "Uniform"})
        Me.cboType_ktm.Location = New System.Drawing.Point(6, 99)
        Me.cboType_ktm.Name = "cboType_ktm"
        Me.cboType_ktm.Size = New System.Drawing.Size(166, 21)
        Me.cboType_ktm.TabIndex = 1
        '
        'txtMean_ktm
        '
        Me.txtMean_ktm.Location = New System.Drawing.Point(99, 135)
        Me.txtMean_ktm.Name = "txtMean_ktm"
        Me.txtMean_ktm.Size = New System.Drawing.Size(42, 20)
        Me.txtMean_ktm.TabIndex = 3
        '
        'txtStdDev_ktm
        '
        Me.txtStdDev_ktm.Location = New System.Drawing.Point(99, 162)
        Me.txtStdDev_ktm.Name = "txtStdDev_ktm"
        Me.txtStdDev_ktm.Size = New System.Drawing.Size(42, 20)
        Me.txtStdDev_ktm.TabIndex = 7
        '
        'lbl_ktm
        '
        Me.lbl_ktm.Location = New System.Drawing.Point(9, 151)
        Me.lbl_ktm.Name = "lbl_ktm"
        Me.lbl_ktm.Size = New System.Drawing.Size(84, 18)
        Me.lbl_ktm.TabIndex = 4
        Me.lbl_ktm.Text = "ktm"
        '
        'txt_ktm
        '
        Me.txt_ktm.Location = New System.Drawing.Point(99, 151)
        Me.txt_ktm.Name = "txt_ktm"
        Me.txt_ktm.Size = New System.Drawing.Size(42, 20)
        Me.txt_ktm.TabIndex = 5
        '
        'txt_ktb
        '
        Me.txt_ktb.Location = New System.Drawing.Point(298, 151)
        Me.txt_ktb.Name = "txt_ktb"
        Me.txt_ktb.Size = New System.Drawing.Size(42, 20)
        Me.txt_ktb.TabIndex = 14
        '
        'lbl_ktb
        '
        Me.lbl_ktb.Location = New System.Drawing.Point(206, 151)
        Me.lbl_ktb.Name = "lbl_ktb"
        Me.lbl_ktb.Size = New System.Drawing.Size(84, 18)
        Me.lbl_ktb.TabIndex = 13
        Me.lbl_ktb.Text = "ktb"
        '
        'fraEmbed
        '
        Me.fraEmbed.Controls.Add(Me.chkPlotEmbed)
        Me.fraEmbed.Controls.Add(Me.cboType_Embed)
        Me.fraEmbed.Controls.Add(Me.lblUnitsMean_p)
        Me.fraEmbed.Controls.Add(Me.lblUnitsStdDev_p)
        Me.fraEmbed.Controls.Add(Me.lblUnitsEmbed_p)
        Me.fraEmbed.Controls.Add(Me.lblMean_Embed)
        Me.fraEmbed.Controls.Add(Me.lblStdDev_Embed)
        Me.fraEmbed.Controls.Add(Me.lblEmbed_p)
        Me.fraEmbed.Controls.Add(Me.txtMean_Embed)
        Me.fraEmbed.Controls.Add(Me.txtStdDev_Embed)
        Me.fraEmbed.Controls.Add(Me.txtEmbed_p)
        Me.fraEmbed.Controls.Add(Me.fraParam_Embed)
        Me.fraEmbed.Location = New System.Drawing.Point(421, 6)
        Me.fraEmbed.Name = "fraEmbed"
        Me.fraEmbed.Size = New System.Drawing.Size(179, 228)
        Me.fraEmbed.TabIndex = 2
        Me.fraEmbed.TabStop = False
        Me.fraEmbed.Text = "Embedded Flaw Depth"
        '
        'chkPlotEmbed
        '
        Me.chkPlotEmbed.AutoSize = True
        Me.chkPlotEmbed.Enabled = False
        Me.chkPlotEmbed.Location = New System.Drawing.Point(15, 199)
        Me.chkPlotEmbed.Name = "chkPlotEmbed"
        Me.chkPlotEmbed.Size = New System.Drawing.Size(75, 17)
        Me.chkPlotEmbed.TabIndex = 11
        Me.chkPlotEmbed.Text = "Plot Visual"
        Me.chkPlotEmbed.UseVisualStyleBackColor = True
        '
        'cboType_Embed
        '
        Me.cboType_Embed.FormattingEnabled = True
        Me.cboType_Embed.Items.AddRange(New Object() {"Normal", "LogNormal", "Weibull", "Uniform"})
        Me.cboType_Embed.Location = New System.Drawing.Point(6, 98)
        Me.cboType_Embed.Name = "cboType_Embed"
        Me.cboType_Embed.Size = New System.Drawing.Size(166, 21)
        Me.cboType_Embed.TabIndex = 1
        '
        'lblUnitsMean_p
        '
        Me.lblUnitsMean_p.Location = New System.Drawing.Point(145, 133)
        Me.lblUnitsMean_p.Name = "lblUnitsMean_p"
        Me.lblUnitsMean_p.Size = New System.Drawing.Size(23, 20)
        Me.lblUnitsMean_p.TabIndex = 4
        Me.lblUnitsMean_p.Text = "mm"
        '
        'lblUnitsStdDev_p
        '
        Me.lblUnitsStdDev_p.Location = New System.Drawing.Point(145, 160)
        Me.lblUnitsStdDev_p.Name = "lblUnitsStdDev_p"
        Me.lblUnitsStdDev_p.Size = New System.Drawing.Size(23, 20)
        Me.lblUnitsStdDev_p.TabIndex = 10
        Me.lblUnitsStdDev_p.Text = "mm"
        '
        'lblUnitsEmbed_p
        '
        Me.lblUnitsEmbed_p.Location = New System.Drawing.Point(145, 143)
        Me.lblUnitsEmbed_p.Name = "lblUnitsEmbed_p"
        Me.lblUnitsEmbed_p.Size = New System.Drawing.Size(23, 20)
        Me.lblUnitsEmbed_p.TabIndex = 7
        Me.lblUnitsEmbed_p.Text = "mm"
        '
        'lblMean_Embed
        '
        Me.lblMean_Embed.Location = New System.Drawing.Point(12, 133)
        Me.lblMean_Embed.Name = "lblMean_Embed"
        Me.lblMean_Embed.Size = New System.Drawing.Size(88, 19)
        Me.lblMean_Embed.TabIndex = 2
        Me.lblMean_Embed.Text = "Mean:"
        '
        'lblStdDev_Embed
        '
        Me.lblStdDev_Embed.Location = New System.Drawing.Point(12, 160)
        Me.lblStdDev_Embed.Name = "lblStdDev_Embed"
        Me.lblStdDev_Embed.Size = New System.Drawing.Size(88, 20)
        Me.lblStdDev_Embed.TabIndex = 8
        Me.lblStdDev_Embed.Text = "Std Dev:"
        '
        'lblEmbed_p
        '
        Me.lblEmbed_p.Location = New System.Drawing.Point(12, 143)
        Me.lblEmbed_p.Name = "lblEmbed_p"
        Me.lblEmbed_p.Size = New System.Drawing.Size(88, 20)
        Me.lblEmbed_p.TabIndex = 5
        Me.lblEmbed_p.Text = "p:"
        '
        'txtMean_Embed
        '
        Me.txtMean_Embed.Location = New System.Drawing.Point(101, 133)
        Me.txtMean_Embed.Name = "txtMean_Embed"
        Me.txtMean_Embed.Size = New System.Drawing.Size(42, 20)
        Me.txtMean_Embed.TabIndex = 3
        '
        'txtStdDev_Embed
        '
        Me.txtStdDev_Embed.Location = New System.Drawing.Point(101, 160)
        Me.txtStdDev_Embed.Name = "txtStdDev_Embed"
        Me.txtStdDev_Embed.Size = New System.Drawing.Size(42, 20)
        Me.txtStdDev_Embed.TabIndex = 9
        '
        'txtEmbed_p
        '
        Me.txtEmbed_p.Location = New System.Drawing.Point(101, 143)
        Me.txtEmbed_p.Name = "txtEmbed_p"
        Me.txtEmbed_p.Size = New System.Drawing.Size(42, 20)
        Me.txtEmbed_p.TabIndex = 6
        '
        'fraParam_Embed
        '
        Me.fraParam_Embed.Controls.Add(Me.radProb_Embed)
        Me.fraParam_Embed.Controls.Add(Me.radDeter_Embed)
        Me.fraParam_Embed.Location = New System.Drawing.Point(7, 19)
        Me.fraParam_Embed.Name = "fraParam_Embed"
        Me.fraParam_Embed.Size = New System.Drawing.Size(167, 64)
        Me.fraParam_Embed.TabIndex = 0
        Me.fraParam_Embed.TabStop = False
        Me.fraParam_Embed.Text = "Parameter Type"
        '
        'radProb_Embed
        '
        Me.radProb_Embed.AutoSize = True
        Me.radProb_Embed.Location = New System.Drawing.Point(17, 39)
        Me.radProb_Embed.Name = "radProb_Embed"
        Me.radProb_Embed.Size = New System.Drawing.Size(81, 17)
        Me.radProb_Embed.TabIndex = 1
        Me.radProb_Embed.TabStop = True
        Me.radProb_Embed.Text = "Probabilistic"
        Me.radProb_Embed.UseVisualStyleBackColor = True
        '
        'radDeter_Embed
        '
        Me.radDeter_Embed.AutoSize = True
        Me.radDeter_Embed.Location = New System.Drawing.Point(17, 19)
        Me.radDeter_Embed.Name = "radDeter_Embed"
        Me.radDeter_Embed.Size = New System.Drawing.Size(85, 17)
        Me.radDeter_Embed.TabIndex = 0
        Me.radDeter_Embed.TabStop = True
        Me.radDeter_Embed.Text = "Deterministic"
        Me.radDeter_Embed.UseVisualStyleBackColor = True
        '
        'fraLength_c
        '
        Me.fraLength_c.Controls.Add(Me.chkPlot_c)
        Me.fraLength_c.Controls.Add(Me.cboType_c)
        Me.fraLength_c.Controls.Add(Me.lblMean_c)
        Me.fraLength_c.Controls.Add(Me.lblStdDev_c)
        Me.fraLength_c.Controls.Add(Me.lblLength_c)
        Me.fraLength_c.Controls.Add(Me.txtMean_c)
        Me.fraLength_c.Controls.Add(Me.txtStdDev_c)
        Me.fraLength_c.Controls.Add(Me.txtLength_c)
        Me.fraLength_c.Controls.Add(Me.fraParam_c)
        Me.fraLength_c.Location = New System.Drawing.Point(225, 6)
        Me.fraLength_c.Name = "fraLength_c"
        Me.fraLength_c.Size = New System.Drawing.Size(179, 228)
        Me.fraLength_c.TabIndex = 1
        Me.fraLength_c.TabStop = False
        Me.fraLength_c.Text = "Flaw Length"
        '
        'chkPlot_c
        '
        Me.chkPlot_c.AutoSize = True
        Me.chkPlot_c.Enabled = False
        Me.chkPlot_c.Location = New System.Drawing.Point(12, 199)
        Me.chkPlot_c.Name = "chkPlot_c"
        Me.chkPlot_c.Size = New System.Drawing.Size(75, 17)
        Me.chkPlot_c.TabIndex = 11
        Me.chkPlot_c.Text = "Plot Visual"
        Me.chkPlot_c.UseVisualStyleBackColor = True
        '
        'cboType_c
        '
        Me.cboType_c.FormattingEnabled = True
        Me.cboType_c.Items.AddRange(New Object() {"Normal", "LogNormal", "Weibull", "Uniform"})
        Me.cboType_c.Location = New System.Drawing.Point(6, 98)
        Me.cboType_c.Name = "cboType_c"
        Me.cboType_c.Size = New System.Drawing.Size(166, 21)
        Me.cboType_c.TabIndex = 1
        '
        'lblMean_c
        '
        Me.lblMean_c.Location = New System.Drawing.Point(9, 133)
        Me.lblMean_c.Name = "lblMean_c"
        Me.lblMean_c.Size = New System.Drawing.Size(88, 19)
        Me.lblMean_c.TabIndex = 2
        Me.lblMean_c.Text = "Mean:"
        '
        'lblStdDev_c
        '
        Me.lblStdDev_c.Location = New System.Drawing.Point(9, 160)
        Me.lblStdDev_c.Name = "lblStdDev_c"
        Me.lblStdDev_c.Size = New System.Drawing.Size(88, 20)
        Me.lblStdDev_c.TabIndex = 8
        Me.lblStdDev_c.Text = "Std Dev:"
        '
        'lblLength_c
        '
        Me.lblLength_c.Location = New System.Drawing.Point(9, 143)
        Me.lblLength_c.Name = "lblLength_c"
        Me.lblLength_c.Size = New System.Drawing.Size(88, 20)
        Me.lblLength_c.TabIndex = 5
        Me.lblLength_c.Text = "Length, c"
        '
        'txtMean_c
        '
        Me.txtMean_c.Location = New System.Drawing.Point(101, 133)
        Me.txtMean_c.Name = "txtMean_c"
        Me.txtMean_c.Size = New System.Drawing.Size(42, 20)
        Me.txtMean_c.TabIndex = 3
        '
        'txtStdDev_c
        '
        Me.txtStdDev_c.Location = New System.Drawing.Point(101, 160)
        Me.txtStdDev_c.Name = "txtStdDev_c"
        Me.txtStdDev_c.Size = New System.Drawing.Size(42, 20)
        Me.txtStdDev_c.TabIndex = 9
        '
        'txtLength_c
        '
        Me.txtLength_c.Location = New System.Drawing.Point(101, 143)
        Me.txtLength_c.Name = "txtLength_c"
        Me.txtLength_c.Size = New System.Drawing.Size(42, 20)
        Me.txtLength_c.TabIndex = 6
        '
        'fraParam_c
        '
        Me.fraParam_c.Controls.Add(Me.radProb_c)
        Me.fraParam_c.Controls.Add(Me.radDeter_c)
        Me.fraParam_c.Location = New System.Drawing.Point(7, 19)
        Me.fraParam_c.Name = "fraParam_c"
        Me.fraParam_c.Size = New System.Drawing.Size(167, 64)
        Me.fraParam_c.TabIndex = 0
        Me.fraParam_c.TabStop = False
        Me.fraParam_c.Text = "Parameter Type"
        '
        'radProb_c
        '
        Me.radProb_c.AutoSize = True
        Me.radProb_c.Location = New System.Drawing.Point(17, 39)
        Me.radProb_c.Name = "radProb_c"
        Me.radProb_c.Size = New System.Drawing.Size(81, 17)
        Me.radProb_c.TabIndex = 1
        Me.radProb_c.TabStop = True
        Me.radProb_c.Text = "Probabilistic"
        Me.radProb_c.UseVisualStyleBackColor = True
        '
        'radDeter_c
        '
        Me.radDeter_c.AutoSize = True
        Me.radDeter_c.Location = New System.Drawing.Point(17, 19)
        Me.radDeter_c.Name = "radDeter_c"
        Me.radDeter_c.Size = New System.Drawing.Size(85, 17)
        Me.radDeter_c.TabIndex = 0
        Me.radDeter_c.TabStop = True
        Me.radDeter_c.Text = "Deterministic"
        Me.radDeter_c.UseVisualStyleBackColor = True
        '
        'fraDepth_a
        '
        Me.fraDepth_a.Controls.Add(Me.chkPlot_a)
        Me.fraDepth_a.Controls.Add(Me.lblUnitsMean_a)
        Me.fraDepth_a.Controls.Add(Me.lblUnitsStdDev_a)
        Me.fraDepth_a.Controls.Add(Me.lblUnitsDepth_a)
        Me.fraDepth_a.Controls.Add(Me.lblMean_a)
        Me.fraDepth_a.Controls.Add(Me.lblStdDev_a)
        Me.fraDepth_a.Controls.Add(Me.lblDepth_a)
        Me.fraDepth_a.Controls.Add(Me.txtMean_a)
        Me.fraDepth_a.Controls.Add(Me.txtStdDev_a)
        Me.fraDepth_a.Controls.Add(Me.txtDepth_a)
        Me.fraDepth_a.Controls.Add(Me.fraParam_a)
        Me.fraDepth_a.Controls.Add(Me.cboType_a)
        Me.fraDepth_a.Location = New System.Drawing.Point(28, 6)
        Me.fraDepth_a.Name = "fraDepth_a"
        Me.fraDepth_a.Size = New System.Drawing.Size(179, 228)
        Me.fraDepth_a.TabIndex = 0
        Me.fraDepth_a.TabStop = False
        Me.fraDepth_a.Text = "Flaw Depth"
        '
        'chkPlot_a
        '
        Me.chkPlot_a.AutoSize = True
        Me.chkPlot_a.Enabled = False
        Me.chkPlot_a.Location = New System.Drawing.Point(12, 199)
        Me.chkPlot_a.Name = "chkPlot_a"
        Me.chkPlot_a.Size = New System.Drawing.Size(75, 17)
        Me.chkPlot_a.TabIndex = 11
        Me.chkPlot_a.Text = "Plot Visual"
        Me.chkPlot_a.UseVisualStyleBackColor = True
        '
        'lblUnitsMean_a
        '
        Me.lblUnitsMean_a.Location = New System.Drawing.Point(143, 134)
        Me.lblUnitsMean_a.Name = "lblUnitsMean_a"
        Me.lblUnitsMean_a.Size = New System.Drawing.Size(23, 20)
        Me.lblUnitsMean_a.TabIndex = 4
        Me.lblUnitsMean_a.Text = "mm"
        '
        'lblUnitsStdDev_a
        '
        Me.lblUnitsStdDev_a.Location = New System.Drawing.Point(143, 158)
        Me.lblUnitsStdDev_a.Name = "lblUnitsStdDev_a"
        Me.lblUnitsStdDev_a.Size = New System.Drawing.Size(23, 20)
        Me.lblUnitsStdDev_a.TabIndex = 10
        Me.lblUnitsStdDev_a.Text = "mm"
        '
        'lblUnitsDepth_a
        '
        Me.lblUnitsDepth_a.Location = New System.Drawing.Point(143, 143)
        Me.lblUnitsDepth_a.Name = "lblUnitsDepth_a"
        Me.lblUnitsDepth_a.Size = New System.Drawing.Size(23, 20)
        Me.lblUnitsDepth_a.TabIndex = 7
        Me.lblUnitsDepth_a.Text = "mm"
        '
        'lblMean_a
        '
        Me.lblMean_a.Location = New System.Drawing.Point(9, 134)
        Me.lblMean_a.Name = "lblMean_a"
        Me.lblMean_a.Size = New System.Drawing.Size(84, 19)
        Me.lblMean_a.TabIndex = 2
        Me.lblMean_a.Text = "Mean:"
        '
        'lblStdDev_a
        '
        Me.lblStdDev_a.Location = New System.Drawing.Point(9, 160)
        Me.lblStdDev_a.Name = "lblStdDev_a"
        Me.lblStdDev_a.Size = New System.Drawing.Size(84, 20)
        Me.lblStdDev_a.TabIndex = 8
        Me.lblStdDev_a.Text = "Std Dev:"
        '
        'lblDepth_a
        '
        Me.lblDepth_a.Location = New System.Drawing.Point(9, 143)
        Me.lblDepth_a.Name = "lblDepth_a"
        Me.lblDepth_a.Size = New System.Drawing.Size(84, 20)
        Me.lblDepth_a.TabIndex = 5
        Me.lblDepth_a.Text = "Depth, a"
        '
        'txtMean_a
        '
        Me.txtMean_a.Location = New System.Drawing.Point(99, 133)
        Me.txtMean_a.Name = "txtMean_a"
        Me.txtMean_a.Size = New System.Drawing.Size(42, 20)
        Me.txtMean_a.TabIndex = 3
        '
        'txtStdDev_a
        '
        Me.txtStdDev_a.Location = New System.Drawing.Point(99, 160)
        Me.txtStdDev_a.Name = "txtStdDev_a"
        Me.txtStdDev_a.Size = New System.Drawing.Size(42, 20)
        Me.txtStdDev_a.TabIndex = 9
        '
        'txtDepth_a
        '
        Me.txtDepth_a.Location = New System.Drawing.Point(99, 143)
        Me.txtDepth_a.Name = "txtDepth_a"
        Me.txtDepth_a.Size = New System.Drawing.Size(42, 20)
        Me.txtDepth_a.TabIndex = 6
        '
        'fraParam_a
        '
        Me.fraParam_a.Controls.Add(Me.radProb_a)
        Me.fraParam_a.Controls.Add(Me.radDeter_a)
        Me.fraParam_a.Location = New System.Drawing.Point(6, 19)
        Me.fraParam_a.Name = "fraParam_a"
        Me.fraParam_a.Size = New System.Drawing.Size(167, 64)
        Me.fraParam_a.TabIndex = 0
        Me.fraParam_a.TabStop = False
        Me.fraParam_a.Text = "Parameter Type"
        '
        'radProb_a
        '
        Me.radProb_a.AutoSize = True
        Me.radProb_a.Location = New System.Drawing.Point(19, 39)
        Me.radProb_a.Name = "radProb_a"
        Me.radProb_a.Size = New System.Drawing.Size(81, 17)
        Me.radProb_a.TabIndex = 1
        Me.radProb_a.TabStop = True
        Me.radProb_a.Text = "Probabilistic"
        Me.radProb_a.UseVisualStyleBackColor = True
        '
        'radDeter_a
        '
        Me.radDeter_a.AutoSize = True
        Me.radDeter_a.Location = New System.Drawing.Point(19, 19)
        Me.radDeter_a.Name = "radDeter_a"
        Me.radDeter_a.Size = New System.Drawing.Size(85, 17)
        Me.radDeter_a.TabIndex = 0
        Me.radDeter_a.TabStop = True
        Me.radDeter_a.Text = "Deterministic"
        Me.radDeter_a.UseVisualStyleBackColor = True
        '
        'cboType_a
        '
        Me.cboType_a.FormattingEnabled = True
        Me.cboType_a.Items.AddRange(New Object() {"Normal", "LogNormal", "Weibull", "Uniform"})
        Me.cboType_a.Location = New System.Drawing.Point(6, 98)
        Me.cboType_a.Name = "cboType_a"
        Me.cboType_a.Size = New System.Drawing.Size(166, 21)
        Me.cboType_a.TabIndex = 1
        '
        'tabLoading
        '
        Me.tabLoading.BackColor = System.Drawing.Color.White
        Me.tabLoading.Controls.Add(Me.fraMaxLds)
        Me.tabLoading.Controls.Add(Me.fraCycLds)
        Me.tabLoading.Location = New System.Drawing.Point(4, 22)
        Me.tabLoading.Name = "tabLoading"
        Me.tabLoading.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLoading.Size = New System.Drawing.Size(885, 546)
        Me.tabLoading.TabIndex = 2
        Me.tabLoading.Text = "Loading"
        '
        'fraMaxLds
        '
        Me.fraMaxLds.Controls.Add(Me.chkPlotSecBend)
        Me.fraMaxLds.Controls.Add(Me.lblUnitsSecBend)
        Me.fraMaxLds.Controls.Add(Me.lblUnitsStdDevSecBend)
        Me.fraMaxLds.Controls.Add(Me.lblUnitsMeanSecBend)
        Me.fraMaxLds.Controls.Add(Me.lblSecBend)
        Me.fraMaxLds.Controls.Add(Me.txtSecBend)
        Me.fraMaxLds.Controls.Add(Me.lblStdDevSecBend)
        Me.fraMaxLds.Controls.Add(Me.txtStdDevSecBend)
        Me.fraMaxLds.Controls.Add(Me.lblMeanSecBend)
        Me.fraMaxLds.Controls.Add(Me.txtMeanSecBend)
        Me.fraMaxLds.Controls.Add(Me.cboTypeSecBend)
        Me.fraMaxLds.Controls.Add(Me.fraParamSecBend)
        Me.fraMaxLds.Controls.Add(Me.chkPlotPriBend)
        Me.fraMaxLds.Controls.Add(Me.lblUnitsStdDevPriBend)
        Me.fraMaxLds.Controls.Add(Me.lblUnitsMean_PriBend)
        Me.fraMaxLds.Controls.Add(Me.lblUnitsPriBend)
        Me.fraMaxLds.Controls.Add(Me.lblPriBend)
        Me.fraMaxLds.Controls.Add(Me.txtPriBend)
        Me.fraMaxLds.Controls.Add(Me.fraParmPriBend)
        Me.fraMaxLds.Controls.Add(Me.lblMean_PriBend)
        Me.fraMaxLds.Controls.Add(Me.lblStdDevPriBend)
        Me.fraMaxLds.Controls.Add(Me.cboTypePriBend)
        Me.fraMaxLds.Controls.Add(Me.txtMean_PriBend)
        Me.fraMaxLds.Controls.Add(Me.txtStdDevPriBend)
        Me.fraMaxLds.Controls.Add(Me.chkPlotSecMem)
        Me.fraMaxLds.Controls.Add(Me.chkPlotPriMem)
        Me.fraMaxLds.Controls.Add(Me.lblUnitsSecMem)
        Me.fraMaxLds.Controls.Add(Me.lblUnitsStdDevPriMem)
        Me.fraMaxLds.Controls.Add(Me.lblUnitsMeanPriMem)
        Me.fraMaxLds.Controls.Add(Me.lblUnitsStdDevSecMem)
        Me.fraMaxLds.Controls.Add(Me.lblUnitsMeanSecMem)
        Me.fraMaxLds.Controls.Add(Me.lblUnitsPriMem)
        Me.fraMaxLds.Controls.Add(Me.lblSecMem)
        Me.fraMaxLds.Controls.Add(Me.txtSecMem)
        Me.fraMaxLds.Controls.Add(Me.lblPriMem)
        Me.fraMaxLds.Controls.Add(Me.lblStdDevSecMem)
        Me.fraMaxLds.Controls.Add(Me.txtPriMem)
        Me.fraMaxLds.Controls.Add(Me.txtStdDevSecMem)
        Me.fraMaxLds.Controls.Add(Me.lblMeanSecMem)
        Me.fraMaxLds.Controls.Add(Me.txtMeanSecMem)
        Me.fraMaxLds.Controls.Add(Me.cboTypeSecMem)
        Me.fraMaxLds.Controls.Add(Me.fraParamSecMem)
        Me.fraMaxLds.Controls.Add(Me.fraParmPriMem)
        Me.fraMaxLds.Controls.Add(Me.lblMean_PriMem)
        Me.fraMaxLds.Controls.Add(Me.lblStdDevPriMem)
        Me.fraMaxLds.Controls.Add(Me.cboTypePriMem)
        Me.fraMaxLds.Controls.Add(Me.txtMean_PriMem)
        Me.fraMaxLds.Controls.Add(Me.txtStdDevPriMem)
        Me.fraMaxLds.Location = New System.Drawing.Point(21, 300)
        Me.fraMaxLds.Name = "fraMaxLds"
        Me.fraMaxLds.Size = New System.Drawing.Size(840, 225)
        Me.fraMaxLds.TabIndex = 2
        Me.fraMaxLds.TabStop = False
        Me.fraMaxLds.Text = "Maximum Stresses"
        '
        'chkPlotSecBend
        '
        Me.chkPlotSecBend.AutoSize = True
        Me.chkPlotSecBend.Enabled = False
        Me.chkPlotSecBend.Location = New System.Drawing.Point(644, 195)
        Me.chkPlotSecBend.Name = "chkPlotSecBend"
        Me.chkPlotSecBend.Size = New System.Drawing.Size(75, 17)
        Me.chkPlotSecBend.TabIndex = 47
        Me.chkPlotSecBend.Text = "Plot Visual"
        Me.chkPlotSecBend.UseVisualStyleBackColor = True
        '
        'lblUnitsSecBend
        '
        Me.lblUnitsSecBend.Location = New System.Drawing.Point(767, 143)
        Me.lblUnitsSecBend.Name = "lblUnitsSecBend"
        Me.lblUnitsSecBend.Size = New System.Drawing.Size(65, 20)
        Me.lblUnitsSecBend.TabIndex = 43
        Me.lblUnitsSecBend.Text = "MPa/MPa"
        '
        'lblUnitsStdDevSecBend
        '
        Me.lblUnitsStdDevSecBend.Location = New System.Drawing.Point(767, 160)
        Me.lblUnitsStdDevSecBend.Name = "lblUnitsStdDevSecBend"
        Me.lblUnitsStdDevSecBend.Size = New System.Drawing.Size(65, 20)
        Me.lblUnitsStdDevSecBend.TabIndex = 46
        Me.lblUnitsStdDevSecBend.Text = "MPa/MPa"
        '
        'lblUnitsMeanSecBend
        '
        Me.lblUnitsMeanSecBend.Location = New System.Drawing.Point(767, 133)
        Me.lblUnitsMeanSecBend.Name = "lblUnitsMeanSecBend"
        Me.lblUnitsMeanSecBend.Size = New System.Drawing.Size(65, 20)
        Me.lblUnitsMeanSecBend.TabIndex = 40
        Me.lblUnitsMeanSecBend.Text = "MPa/MPa"
        '
        'lblSecBend
        '
        Me.lblSecBend.Location = New System.Drawing.Point(641, 143)
        Me.lblSecBend.Name = "lblSecBend"
        Me.lblSecBend.Size = New System.Drawing.Size(53, 18)
        Me.lblSecBend.TabIndex = 41
        Me.lblSecBend.Text = "Bending"
        '
        'txtSecBend
        '
        Me.txtSecBend.Location = New System.Drawing.Point(700, 143)
        Me.txtSecBend.Name = "txtSecBend"
        Me.txtSecBend.Size = New System.Drawing.Size(61, 20)
        Me.txtSecBend.TabIndex = 42
        '
        'lblStdDevSecBend
        '
        Me.lblStdDevSecBend.Location = New System.Drawing.Point(641, 160)
        Me.lblStdDevSecBend.Name = "lblStdDevSecBend"
        Me.lblStdDevSecBend.Size = New System.Drawing.Size(53, 20)
        Me.lblStdDevSecBend.TabIndex = 44
        Me.lblStdDevSecBend.Text = "Std Dev:"
        '
        'txtStdDevSecBend
        '
        Me.txtStdDevSecBend.Location = New System.Drawing.Point(700, 160)
        Me.txtStdDevSecBend.Name = "txtStdDevSecBend"
        Me.txtStdDevSecBend.Size = New System.Drawing.Size(61, 20)
        Me.txtStdDevSecBend.TabIndex = 45
        '
        'lblMeanSecBend
        '
        Me.lblMeanSecBend.Location = New System.Drawing.Point(641, 133)
        Me.lblMeanSecBend.Name = "lblMeanSecBend"
        Me.lblMeanSecBend.Size = New System.Drawing.Size(53, 19)
        Me.lblMeanSecBend.TabIndex = 38
        Me.lblMeanSecBend.Text = "Mean:"
        '
        'txtMeanSecBend
        '
        Me.txtMeanSecBend.Location = New System.Drawing.Point(700, 133)
        Me.txtMeanSecBend.Name = "txtMeanSecBend"
        Me.txtMeanSecBend.Size = New System.Drawing.Size(61, 20)
        Me.txtMeanSecBend.TabIndex = 39
        '
        'cboTypeSecBend
        '
        Me.cboTypeSecBend.FormattingEnabled = True
        Me.cboTypeSecBend.Items.AddRange(New Object() {"Normal", "LogNormal", "Weibull", "Uniform"})
        Me.cboTypeSecBend.Location = New System.Drawing.Point(652, 98)
        Me.cboTypeSecBend.Name = "cboTypeSecBend"
        Me.cboTypeSecBend.Size = New System.Drawing.Size(166, 21)
        Me.cboTypeSecBend.TabIndex = 37
        '
        'fraParamSecBend
        '
        Me.fraParamSecBend.Controls.Add(Me.radProb_SecBend)
        Me.fraParamSecBend.Controls.Add(Me.radDeter_SecBend)
        Me.fraParamSecBend.Location = New System.Drawing.Point(652, 19)
        Me.fraParamSecBend.Name = "fraParamSecBend"
        Me.fraParamSecBend.Size = New System.Drawing.Size(166, 64)
        Me.fraParamSecBend.TabIndex = 36
        Me.fraParamSecBend.TabStop = False
        Me.fraParamSecBend.Text = "Secondary Bending"
        '
        'radProb_SecBend
        '
        Me.radProb_SecBend.AutoSize = True
        Me.radProb_SecBend.Location = New System.Drawing.Point(17, 39)
        Me.radProb_SecBend.Name = "radProb_SecBend"
        Me.radProb_SecBend.Size = New System.Drawing.Size(81, 17)
        Me.radProb_SecBend.TabIndex = 1
        Me.radProb_SecBend.TabStop = True
        Me.radProb_SecBend.Text = "Probabilistic"
        Me.radProb_SecBend.UseVisualStyleBackColor = True
        '
        'radDeter_SecBend
        '
        Me.radDeter_SecBend.AutoSize = True
        Me.radDeter_SecBend.Location = New System.Drawing.Point(17, 19)
        Me.radDeter_SecBend.Name = "radDeter_SecBend"
        Me.radDeter_SecBend.Size = New System.Drawing.Size(85, 17)
        Me.radDeter_SecBend.TabIndex = 0
        Me.radDeter_SecBend.TabStop = True
        Me.radDeter_SecBend.Text = "Deterministic"
        Me.radDeter_SecBend.UseVisualStyleBackColor = True
        '
        'chkPlotPriBend
        '
        Me.chkPlotPriBend.AutoSize = True
        Me.chkPlotPriBend.Enabled = False
        Me.chkPlotPriBend.Location = New System.Drawing.Point(231, 195)
        Me.chkPlotPriBend.Name = "chkPlotPriBend"
        Me.chkPlotPriBend.Size = New System.Drawing.Size(75, 17)
        Me.chkPlotPriBend.TabIndex = 23
        Me.chkPlotPriBend.Text = "Plot Visual"
        Me.chkPlotPriBend.UseVisualStyleBackColor = True
        '
        'lblUnitsStdDevPriBend
        '
        Me.lblUnitsStdDevPriBend.Location = New System.Drawing.Point(350, 160)
        Me.lblUnitsStdDevPriBend.Name = "lblUnitsStdDevPriBend"
        Me.lblUnitsStdDevPriBend.Size = New System.Drawing.Size(65, 20)
        Me.lblUnitsStdDevPriBend.TabIndex = 22
        Me.lblUnitsStdDevPriBend.Text = "MPa/MPa"
        '
        'lblUnitsMean_PriBend
        '
        Me.lblUnitsMean_PriBend.Location = New System.Drawing.Point(350, 133)
        Me.lblUnitsMean_PriBend.Name = "lblUnitsMean_PriBend"
        Me.lblUnitsMean_PriBend.Size = New System.Drawing.Size(65, 20)
        Me.lblUnitsMean_PriBend.TabIndex = 16
        Me.lblUnitsMean_PriBend.Text = "MPa/MPa"
        '
        'lblUnitsPriBend
        '
        Me.lblUnitsPriBend.Location = New System.Drawing.Point(350, 143)
        Me.lblUnitsPriBend.Name = "lblUnitsPriBend"
        Me.lblUnitsPriBend.Size = New System.Drawing.Size(65, 20)
        Me.lblUnitsPriBend.TabIndex = 19
        Me.lblUnitsPriBend.Text = "MPa/MPa"
        '
        'lblPriBend
        '
        Me.lblPriBend.Location = New System.Drawing.Point(220, 143)
        Me.lblPriBend.Name = "lblPriBend"
        Me.lblPriBend.Size = New System.Drawing.Size(61, 18)
        Me.lblPriBend.TabIndex = 17
        Me.lblPriBend.Text = "Bending"
        '
        'txtPriBend
        '
        Me.txtPriBend.Location = New System.Drawing.Point(283, 143)
        Me.txtPriBend.Name = "txtPriBend"
        Me.txtPriBend.Size = New System.Drawing.Size(61, 20)
        Me.txtPriBend.TabIndex = 18
        '
        'fraParmPriBend
        '
        Me.fraParmPriBend.Controls.Add(Me.radProb_PriBend)
        Me.fraParmPriBend.Controls.Add(Me.radDeter_PriBend)
        Me.fraParmPriBend.Location = New System.Drawing.Point(231, 19)
        Me.fraParmPriBend.Name = "fraParmPriBend"
        Me.fraParmPriBend.Size = New System.Drawing.Size(170, 64)
        Me.fraParmPriBend.TabIndex = 12
        Me.fraParmPriBend.TabStop = False
        Me.fraParmPriBend.Text = "Primary Bending"
        '
        'radProb_PriBend
        '
        Me.radProb_PriBend.AutoSize = True
        Me.radProb_PriBend.Location = New System.Drawing.Point(17, 39)
        Me.radProb_PriBend.Name = "radProb_PriBend"
        Me.radProb_PriBend.Size = New System.Drawing.Size(81, 17)
        Me.radProb_PriBend.TabIndex = 1
        Me.radProb_PriBend.TabStop = True
        Me.radProb_PriBend.Text = "Probabilistic"
        Me.radProb_PriBend.UseVisualStyleBackColor = True
        '
        'radDeter_PriBend
        '
        Me.radDeter_PriBend.AutoSize = True
        Me.radDeter_PriBend.Location = New System.Drawing.Point(17, 19)
        Me.radDeter_PriBend.Name = "radDeter_PriBend"
        Me.radDeter_PriBend.Size = New System.Drawing.Size(85, 17)
        Me.radDeter_PriBend.TabIndex = 0
        Me.radDeter_PriBend.TabStop = True
        Me.radDeter_PriBend.Text = "Deterministic"
        Me.radDeter_PriBend.UseVisualStyleBackColor = True
        '
        'lblMean_PriBend
        '
        Me.lblMean_PriBend.Location = New System.Drawing.Point(220, 133)
        Me.lblMean_PriBend.Name = "lblMean_PriBend"
        Me.lblMean_PriBend.Size = New System.Drawing.Size(53, 19)
        Me.lblMean_PriBend.TabIndex = 14
        Me.lblMean_PriBend.Text = "Mean:"
        '
        'lblStdDevPriBend
        '
        Me.lblStdDevPriBend.Location = New System.Drawing.Point(220, 160)
        Me.lblStdDevPriBend.Name = "lblStdDevPriBend"
        Me.lblStdDevPriBend.Size = New System.Drawing.Size(53, 20)
        Me.lblStdDevPriBend.TabIndex = 20
        Me.lblStdDevPriBend.Text = "Std Dev:"
        '
        'cboTypePriBend
        '
        Me.cboTypePriBend.FormattingEnabled = True
        Me.cboTypePriBend.Items.AddRange(New Object() {"Normal", "LogNormal", "Weibull", "Uniform"})
        Me.cboTypePriBend.Location = New System.Drawing.Point(235, 98)
        Me.cboTypePriBend.Name = "cboTypePriBend"
        Me.cboTypePriBend.Size = New System.Drawing.Size(166, 21)
        Me.cboTypePriBend.TabIndex = 13
        '
        'txtMean_PriBend
        '
        Me.txtMean_PriBend.Location = New System.Drawing.Point(283, 133)
        Me.txtMean_PriBend.Name = "txtMean_PriBend"
        Me.txtMean_PriBend.Size = New System.Drawing.Size(61, 20)
        Me.txtMean_PriBend.TabIndex = 15
        '
        'txtStdDevPriBend
        '
        Me.txtStdDevPriBend.Location = New System.Drawing.Point(283, 160)
        Me.txtStdDevPriBend.Name = "txtStdDevPriBend"
        Me.txtStdDevPriBend.Size = New System.Drawing.Size(61, 20)
        Me.txtStdDevPriBend.TabIndex = 21
        '
        'chkPlotSecMem
        '
        Me.chkPlotSecMem.AutoSize = True
        Me.chkPlotSecMem.Enabled = False
        Me.chkPlotSecMem.Location = New System.Drawing.Point(435, 195)
        Me.chkPlotSecMem.Name = "chkPlotSecMem"
        Me.chkPlotSecMem.Size = New System.Drawing.Size(75, 17)
        Me.chkPlotSecMem.TabIndex = 35
        Me.chkPlotSecMem.Text = "Plot Visual"
        Me.chkPlotSecMem.UseVisualStyleBackColor = True
        '
        'chkPlotPriMem
        '
        Me.chkPlotPriMem.AutoSize = True
        Me.chkPlotPriMem.Enabled = False
        Me.chkPlotPriMem.Location = New System.Drawing.Point(14, 195)
        Me.chkPlotPriMem.Name = "chkPlotPriMem"
        Me.chkPlotPriMem.Size = New System.Drawing.Size(75, 17)
        Me.chkPlotPriMem.TabIndex = 11
        Me.chkPlotPriMem.Text = "Plot Visual"
        Me.chkPlotPriMem.UseVisualStyleBackColor = True
        '
        'lblUnitsSecMem
        '
        Me.lblUnitsSecMem.Location = New System.Drawing.Point(558, 143)
        Me.lblUnitsSecMem.Name = "lblUnitsSecMem"
        Me.lblUnitsSecMem.Size = New System.Drawing.Size(65, 20)
        Me.lblUnitsSecMem.TabIndex = 31
        Me.lblUnitsSecMem.Text = "MPa/MPa"
        '
        'lblUnitsStdDevPriMem
        '
        Me.lblUnitsStdDevPriMem.Location = New System.Drawing.Point(132, 160)
        Me.lblUnitsStdDevPriMem.Name = "lblUnitsStdDevPriMem"
        Me.lblUnitsStdDevPriMem.Size = New System.Drawing.Size(65, 20)
        Me.lblUnitsStdDevPriMem.TabIndex = 10
        Me.lblUnitsStdDevPriMem.Text = "MPa/MPa"
        '
        'lblUnitsMeanPriMem
        '
        Me.lblUnitsMeanPriMem.Location = New System.Drawing.Point(132, 133)
        Me.lblUnitsMeanPriMem.Name = "lblUnitsMeanPriMem"
        Me.lblUnitsMeanPriMem.Size = New System.Drawing.Size(65, 20)
        Me.lblUnitsMeanPriMem.TabIndex = 4
        Me.lblUnitsMeanPriMem.Text = "MPa/MPa"
        '
        'lblUnitsStdDevSecMem
        '
        Me.lblUnitsStdDevSecMem.Location = New System.Drawing.Point(558, 160)
        Me.lblUnitsStdDevSecMem.Name = "lblUnitsStdDevSecMem"
        Me.lblUnitsStdDevSecMem.Size = New System.Drawing.Size(65, 20)
        Me.lblUnitsStdDevSecMem.TabIndex = 34
        Me.lblUnitsStdDevSecMem.Text = "MPa/MPa"
    End Sub

End Class

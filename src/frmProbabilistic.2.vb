Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Chart3D
Imports System.IO

Partial Public Class frmProbabilistic
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        '
        'radProb_YSWM
        '
        Me.radProb_YSWM.Text = "Probabilistic"
        Me.radProb_YSWM.UseVisualStyleBackColor = True
        '
        'radDeter_YSWM
        '
        Me.radDeter_YSWM.AutoSize = True
        Me.radDeter_YSWM.Location = New System.Drawing.Point(17, 19)
        Me.radDeter_YSWM.Name = "radDeter_YSWM"
        Me.radDeter_YSWM.Size = New System.Drawing.Size(85, 17)
        Me.radDeter_YSWM.TabIndex = 0
        Me.radDeter_YSWM.TabStop = True
        Me.radDeter_YSWM.Text = "Deterministic"
        Me.radDeter_YSWM.UseVisualStyleBackColor = True
        '
        'lblYSWM
        '
        Me.lblYSWM.Location = New System.Drawing.Point(9, 143)
        Me.lblYSWM.Name = "lblYSWM"
        Me.lblYSWM.Size = New System.Drawing.Size(88, 20)
        Me.lblYSWM.TabIndex = 5
        Me.lblYSWM.Text = "YS:"
        '
        'fraBaseMetal
        '
        Me.fraBaseMetal.Controls.Add(Me.txtMatName)
        Me.fraBaseMetal.Controls.Add(Me.lblMatName)
        Me.fraBaseMetal.Controls.Add(Me.fraCTOD)
        Me.fraBaseMetal.Controls.Add(Me.fraUTS)
        Me.fraBaseMetal.Controls.Add(Me.fraYS)
        Me.fraBaseMetal.Location = New System.Drawing.Point(310, 6)
        Me.fraBaseMetal.Name = "fraBaseMetal"
        Me.fraBaseMetal.Size = New System.Drawing.Size(564, 267)
        Me.fraBaseMetal.TabIndex = 1
        Me.fraBaseMetal.TabStop = False
        Me.fraBaseMetal.Text = "Base Metal"
        '
        'txtMatName
        '
        Me.txtMatName.Location = New System.Drawing.Point(94, 19)
        Me.txtMatName.Name = "txtMatName"
        Me.txtMatName.Size = New System.Drawing.Size(124, 20)
        Me.txtMatName.TabIndex = 1
        '
        'lblMatName
        '
        Me.lblMatName.AutoSize = True
        Me.lblMatName.Location = New System.Drawing.Point(17, 23)
        Me.lblMatName.Name = "lblMatName"
        Me.lblMatName.Size = New System.Drawing.Size(78, 13)
        Me.lblMatName.TabIndex = 0
        Me.lblMatName.Text = "Material Name:"
        '
        'fraCTOD
        '
        Me.fraCTOD.Controls.Add(Me.chkPlot_CTOD)
        Me.fraCTOD.Controls.Add(Me.lblUnitsMean_CTOD)
        Me.fraCTOD.Controls.Add(Me.lblUnitsStdDev_CTOD)
        Me.fraCTOD.Controls.Add(Me.lblUnitsCTOD)
        Me.fraCTOD.Controls.Add(Me.lblMean_CTOD)
        Me.fraCTOD.Controls.Add(Me.lblStdDev_CTOD)
        Me.fraCTOD.Controls.Add(Me.lblCTOD)
        Me.fraCTOD.Controls.Add(Me.txtMean_CTOD)
        Me.fraCTOD.Controls.Add(Me.txtStdDev_CTOD)
        Me.fraCTOD.Controls.Add(Me.txtCTOD)
        Me.fraCTOD.Controls.Add(Me.fraTypeCTOD)
        Me.fraCTOD.Controls.Add(Me.cboType_CTOD)
        Me.fraCTOD.Location = New System.Drawing.Point(378, 46)
        Me.fraCTOD.Name = "fraCTOD"
        Me.fraCTOD.Size = New System.Drawing.Size(179, 213)
        Me.fraCTOD.TabIndex = 4
        Me.fraCTOD.TabStop = False
        Me.fraCTOD.Text = "Fracture Mtl: Toughness, CTOD"
        '
        'chkPlot_CTOD
        '
        Me.chkPlot_CTOD.AutoSize = True
        Me.chkPlot_CTOD.Enabled = False
        Me.chkPlot_CTOD.Location = New System.Drawing.Point(12, 190)
        Me.chkPlot_CTOD.Name = "chkPlot_CTOD"
        Me.chkPlot_CTOD.Size = New System.Drawing.Size(75, 17)
        Me.chkPlot_CTOD.TabIndex = 11
        Me.chkPlot_CTOD.Text = "Plot Visual"
        Me.chkPlot_CTOD.UseVisualStyleBackColor = True
        '
        'lblUnitsMean_CTOD
        '
        Me.lblUnitsMean_CTOD.Location = New System.Drawing.Point(143, 134)
        Me.lblUnitsMean_CTOD.Name = "lblUnitsMean_CTOD"
        Me.lblUnitsMean_CTOD.Size = New System.Drawing.Size(23, 20)
        Me.lblUnitsMean_CTOD.TabIndex = 4
        Me.lblUnitsMean_CTOD.Text = "mm"
        '
        'lblUnitsStdDev_CTOD
        '
        Me.lblUnitsStdDev_CTOD.Location = New System.Drawing.Point(143, 158)
        Me.lblUnitsStdDev_CTOD.Name = "lblUnitsStdDev_CTOD"
        Me.lblUnitsStdDev_CTOD.Size = New System.Drawing.Size(23, 20)
        Me.lblUnitsStdDev_CTOD.TabIndex = 10
        Me.lblUnitsStdDev_CTOD.Text = "mm"
        '
        'lblUnitsCTOD
        '
        Me.lblUnitsCTOD.Location = New System.Drawing.Point(143, 143)
        Me.lblUnitsCTOD.Name = "lblUnitsCTOD"
        Me.lblUnitsCTOD.Size = New System.Drawing.Size(23, 20)
        Me.lblUnitsCTOD.TabIndex = 7
        Me.lblUnitsCTOD.Text = "mm"
        '
        'lblMean_CTOD
        '
        Me.lblMean_CTOD.Location = New System.Drawing.Point(9, 134)
        Me.lblMean_CTOD.Name = "lblMean_CTOD"
        Me.lblMean_CTOD.Size = New System.Drawing.Size(84, 19)
        Me.lblMean_CTOD.TabIndex = 2
        Me.lblMean_CTOD.Text = "Mean:"
        '
        'lblStdDev_CTOD
        '
        Me.lblStdDev_CTOD.Location = New System.Drawing.Point(9, 160)
        Me.lblStdDev_CTOD.Name = "lblStdDev_CTOD"
        Me.lblStdDev_CTOD.Size = New System.Drawing.Size(84, 20)
        Me.lblStdDev_CTOD.TabIndex = 8
        Me.lblStdDev_CTOD.Text = "Std Dev:"
        '
        'lblCTOD
        '
        Me.lblCTOD.Location = New System.Drawing.Point(9, 143)
        Me.lblCTOD.Name = "lblCTOD"
        Me.lblCTOD.Size = New System.Drawing.Size(84, 20)
        Me.lblCTOD.TabIndex = 5
        Me.lblCTOD.Text = "CTOD:"
        '
        'txtMean_CTOD
        '
        Me.txtMean_CTOD.Location = New System.Drawing.Point(99, 133)
        Me.txtMean_CTOD.Name = "txtMean_CTOD"
        Me.txtMean_CTOD.Size = New System.Drawing.Size(42, 20)
        Me.txtMean_CTOD.TabIndex = 3
        '
        'txtStdDev_CTOD
        '
        Me.txtStdDev_CTOD.Location = New System.Drawing.Point(99, 160)
        Me.txtStdDev_CTOD.Name = "txtStdDev_CTOD"
        Me.txtStdDev_CTOD.Size = New System.Drawing.Size(42, 20)
        Me.txtStdDev_CTOD.TabIndex = 9
        '
        'txtCTOD
        '
        Me.txtCTOD.Location = New System.Drawing.Point(99, 143)
        Me.txtCTOD.Name = "txtCTOD"
        Me.txtCTOD.Size = New System.Drawing.Size(42, 20)
        Me.txtCTOD.TabIndex = 6
        '
        'fraTypeCTOD
        '
        Me.fraTypeCTOD.Controls.Add(Me.radProb_CTOD)
        Me.fraTypeCTOD.Controls.Add(Me.radDeter_CTOD)
        Me.fraTypeCTOD.Location = New System.Drawing.Point(6, 19)
        Me.fraTypeCTOD.Name = "fraTypeCTOD"
        Me.fraTypeCTOD.Size = New System.Drawing.Size(167, 64)
        Me.fraTypeCTOD.TabIndex = 0
        Me.fraTypeCTOD.TabStop = False
        Me.fraTypeCTOD.Text = "Parameter Type"
        '
        'radProb_CTOD
        '
        Me.radProb_CTOD.AutoSize = True
        Me.radProb_CTOD.Location = New System.Drawing.Point(19, 39)
        Me.radProb_CTOD.Name = "radProb_CTOD"
        Me.radProb_CTOD.Size = New System.Drawing.Size(81, 17)
        Me.radProb_CTOD.TabIndex = 1
        Me.radProb_CTOD.TabStop = True
        Me.radProb_CTOD.Text = "Probabilistic"
        Me.radProb_CTOD.UseVisualStyleBackColor = True
        '
        'radDeter_CTOD
        '
        Me.radDeter_CTOD.AutoSize = True
        Me.radDeter_CTOD.Location = New System.Drawing.Point(19, 19)
        Me.radDeter_CTOD.Name = "radDeter_CTOD"
        Me.radDeter_CTOD.Size = New System.Drawing.Size(85, 17)
        Me.radDeter_CTOD.TabIndex = 0
        Me.radDeter_CTOD.TabStop = True
        Me.radDeter_CTOD.Text = "Deterministic"
        Me.radDeter_CTOD.UseVisualStyleBackColor = True
        '
        'cboType_CTOD
        '
        Me.cboType_CTOD.FormattingEnabled = True
        Me.cboType_CTOD.Items.AddRange(New Object() {"Normal", "LogNormal", "Weibull", "Uniform"})
        Me.cboType_CTOD.Location = New System.Drawing.Point(12, 98)
        Me.cboType_CTOD.Name = "cboType_CTOD"
        Me.cboType_CTOD.Size = New System.Drawing.Size(154, 21)
        Me.cboType_CTOD.TabIndex = 1
        '
        'fraUTS
        '
        Me.fraUTS.Controls.Add(Me.lblUTS)
        Me.fraUTS.Controls.Add(Me.chkPlot_UTS)
        Me.fraUTS.Controls.Add(Me.cboType_UTS)
        Me.fraUTS.Controls.Add(Me.lblMean_UTS)
        Me.fraUTS.Controls.Add(Me.lblStdDev_UTS)
        Me.fraUTS.Controls.Add(Me.txtMean_UTS)
        Me.fraUTS.Controls.Add(Me.txtStdDev_UTS)
        Me.fraUTS.Controls.Add(Me.txtUTS)
        Me.fraUTS.Controls.Add(Me.fraParam_UTS)
        Me.fraUTS.Location = New System.Drawing.Point(193, 46)
        Me.fraUTS.Name = "fraUTS"
        Me.fraUTS.Size = New System.Drawing.Size(179, 213)
        Me.fraUTS.TabIndex = 3
        Me.fraUTS.TabStop = False
        Me.fraUTS.Text = "YS/UTS Ratio"
        Me.fraUTS.UseCompatibleTextRendering = True
        '
        'lblUTS
        '
        Me.lblUTS.Location = New System.Drawing.Point(12, 143)
        Me.lblUTS.Name = "lblUTS"
        Me.lblUTS.Size = New System.Drawing.Size(79, 21)
        Me.lblUTS.TabIndex = 5
        Me.lblUTS.Text = "YS/UTS:"
        '
        'chkPlot_UTS
        '
        Me.chkPlot_UTS.AutoSize = True
        Me.chkPlot_UTS.Enabled = False
        Me.chkPlot_UTS.Location = New System.Drawing.Point(15, 190)
        Me.chkPlot_UTS.Name = "chkPlot_UTS"
        Me.chkPlot_UTS.Size = New System.Drawing.Size(75, 17)
        Me.chkPlot_UTS.TabIndex = 11
        Me.chkPlot_UTS.Text = "Plot Visual"
        Me.chkPlot_UTS.UseVisualStyleBackColor = True
        '
        'cboType_UTS
        '
        Me.cboType_UTS.FormattingEnabled = True
        Me.cboType_UTS.Items.AddRange(New Object() {"Normal", "LogNormal", "Weibull", "Uniform"})
        Me.cboType_UTS.Location = New System.Drawing.Point(15, 98)
        Me.cboType_UTS.Name = "cboType_UTS"
        Me.cboType_UTS.Size = New System.Drawing.Size(154, 21)
        Me.cboType_UTS.TabIndex = 1
        '
        'lblMean_UTS
        '
        Me.lblMean_UTS.Location = New System.Drawing.Point(12, 133)
        Me.lblMean_UTS.Name = "lblMean_UTS"
        Me.lblMean_UTS.Size = New System.Drawing.Size(79, 20)
        Me.lblMean_UTS.TabIndex = 2
        Me.lblMean_UTS.Text = "Mean:"
        '
        'lblStdDev_UTS
        '
        Me.lblStdDev_UTS.Location = New System.Drawing.Point(12, 160)
        Me.lblStdDev_UTS.Name = "lblStdDev_UTS"
        Me.lblStdDev_UTS.Size = New System.Drawing.Size(79, 21)
        Me.lblStdDev_UTS.TabIndex = 8
        Me.lblStdDev_UTS.Text = "Std Dev:"
        '
        'txtMean_UTS
        '
        Me.txtMean_UTS.Location = New System.Drawing.Point(97, 133)
        Me.txtMean_UTS.Name = "txtMean_UTS"
        Me.txtMean_UTS.Size = New System.Drawing.Size(42, 20)
        Me.txtMean_UTS.TabIndex = 3
        '
        'txtStdDev_UTS
        '
        Me.txtStdDev_UTS.Location = New System.Drawing.Point(97, 160)
        Me.txtStdDev_UTS.Name = "txtStdDev_UTS"
        Me.txtStdDev_UTS.Size = New System.Drawing.Size(42, 20)
        Me.txtStdDev_UTS.TabIndex = 9
        '
        'txtUTS
        '
        Me.txtUTS.Location = New System.Drawing.Point(97, 143)
        Me.txtUTS.Name = "txtUTS"
        Me.txtUTS.Size = New System.Drawing.Size(42, 20)
        Me.txtUTS.TabIndex = 6
        '
        'fraParam_UTS
        '
        Me.fraParam_UTS.Controls.Add(Me.radProb_UTS)
        Me.fraParam_UTS.Controls.Add(Me.radDeter_UTS)
        Me.fraParam_UTS.Location = New System.Drawing.Point(7, 19)
        Me.fraParam_UTS.Name = "fraParam_UTS"
        Me.fraParam_UTS.Size = New System.Drawing.Size(167, 64)
        Me.fraParam_UTS.TabIndex = 0
        Me.fraParam_UTS.TabStop = False
        Me.fraParam_UTS.Text = "Parameter Type"
        '
        'radProb_UTS
        '
        Me.radProb_UTS.AutoSize = True
        Me.radProb_UTS.Location = New System.Drawing.Point(17, 39)
        Me.radProb_UTS.Name = "radProb_UTS"
        Me.radProb_UTS.Size = New System.Drawing.Size(81, 17)
        Me.radProb_UTS.TabIndex = 1
        Me.radProb_UTS.TabStop = True
        Me.radProb_UTS.Text = "Probabilistic"
        Me.radProb_UTS.UseVisualStyleBackColor = True
        '
        'radDeter_UTS
        '
        Me.radDeter_UTS.AutoSize = True
        Me.radDeter_UTS.Location = New System.Drawing.Point(17, 19)
        Me.radDeter_UTS.Name = "radDeter_UTS"
        Me.radDeter_UTS.Size = New System.Drawing.Size(85, 17)
        Me.radDeter_UTS.TabIndex = 0
        Me.radDeter_UTS.TabStop = True
        Me.radDeter_UTS.Text = "Deterministic"
        Me.radDeter_UTS.UseVisualStyleBackColor = True
        '
        'fraYS
        '
        Me.fraYS.Controls.Add(Me.chkPlot_YS)
        Me.fraYS.Controls.Add(Me.cboType_YS)
        Me.fraYS.Controls.Add(Me.lblUnitsMean_YS)
        Me.fraYS.Controls.Add(Me.lblUnitsStdDev_YS)
        Me.fraYS.Controls.Add(Me.lblUnitsYS)
        Me.fraYS.Controls.Add(Me.lblMean_YS)
        Me.fraYS.Controls.Add(Me.lblStdDev_YS)
        Me.fraYS.Controls.Add(Me.txtMean_YS)
        Me.fraYS.Controls.Add(Me.txtStdDev_YS)
        Me.fraYS.Controls.Add(Me.txtYS)
        Me.fraYS.Controls.Add(Me.fraParam_YS)
        Me.fraYS.Controls.Add(Me.lblYS)
        Me.fraYS.Location = New System.Drawing.Point(8, 46)
        Me.fraYS.Name = "fraYS"
        Me.fraYS.Size = New System.Drawing.Size(179, 213)
        Me.fraYS.TabIndex = 2
        Me.fraYS.TabStop = False
        Me.fraYS.Text = "Yield Strength"
        '
        'chkPlot_YS
        '
        Me.chkPlot_YS.AutoSize = True
        Me.chkPlot_YS.Enabled = False
        Me.chkPlot_YS.Location = New System.Drawing.Point(12, 190)
        Me.chkPlot_YS.Name = "chkPlot_YS"
        Me.chkPlot_YS.Size = New System.Drawing.Size(75, 17)
        Me.chkPlot_YS.TabIndex = 11
        Me.chkPlot_YS.Text = "Plot Visual"
        Me.chkPlot_YS.UseVisualStyleBackColor = True
        '
        'cboType_YS
        '
        Me.cboType_YS.FormattingEnabled = True
        Me.cboType_YS.Items.AddRange(New Object() {"Normal", "LogNormal", "Weibull", "Uniform"})
        Me.cboType_YS.Location = New System.Drawing.Point(12, 98)
        Me.cboType_YS.Name = "cboType_YS"
        Me.cboType_YS.Size = New System.Drawing.Size(154, 21)
        Me.cboType_YS.TabIndex = 1
        '
        'lblUnitsMean_YS
        '
        Me.lblUnitsMean_YS.Location = New System.Drawing.Point(141, 133)
        Me.lblUnitsMean_YS.Name = "lblUnitsMean_YS"
        Me.lblUnitsMean_YS.Size = New System.Drawing.Size(33, 20)
        Me.lblUnitsMean_YS.TabIndex = 4
        Me.lblUnitsMean_YS.Text = "MPa"
        '
        'lblUnitsStdDev_YS
        '
        Me.lblUnitsStdDev_YS.Location = New System.Drawing.Point(141, 160)
        Me.lblUnitsStdDev_YS.Name = "lblUnitsStdDev_YS"
        Me.lblUnitsStdDev_YS.Size = New System.Drawing.Size(33, 20)
        Me.lblUnitsStdDev_YS.TabIndex = 10
        Me.lblUnitsStdDev_YS.Text = "MPa"
        '
        'lblUnitsYS
        '
        Me.lblUnitsYS.Location = New System.Drawing.Point(141, 143)
        Me.lblUnitsYS.Name = "lblUnitsYS"
        Me.lblUnitsYS.Size = New System.Drawing.Size(33, 20)
        Me.lblUnitsYS.TabIndex = 7
        Me.lblUnitsYS.Text = "MPa"
        '
        'lblMean_YS
        '
        Me.lblMean_YS.Location = New System.Drawing.Point(9, 133)
        Me.lblMean_YS.Name = "lblMean_YS"
        Me.lblMean_YS.Size = New System.Drawing.Size(88, 19)
        Me.lblMean_YS.TabIndex = 2
        Me.lblMean_YS.Text = "Mean:"
        '
        'lblStdDev_YS
        '
        Me.lblStdDev_YS.Location = New System.Drawing.Point(9, 160)
        Me.lblStdDev_YS.Name = "lblStdDev_YS"
        Me.lblStdDev_YS.Size = New System.Drawing.Size(88, 20)
        Me.lblStdDev_YS.TabIndex = 8
        Me.lblStdDev_YS.Text = "Std Dev:"
        '
        'txtMean_YS
        '
        Me.txtMean_YS.Location = New System.Drawing.Point(98, 133)
        Me.txtMean_YS.Name = "txtMean_YS"
        Me.txtMean_YS.Size = New System.Drawing.Size(42, 20)
        Me.txtMean_YS.TabIndex = 3
        '
        'txtStdDev_YS
        '
        Me.txtStdDev_YS.Location = New System.Drawing.Point(98, 160)
        Me.txtStdDev_YS.Name = "txtStdDev_YS"
        Me.txtStdDev_YS.Size = New System.Drawing.Size(42, 20)
        Me.txtStdDev_YS.TabIndex = 9
        '
        'txtYS
        '
        Me.txtYS.Location = New System.Drawing.Point(98, 143)
        Me.txtYS.Name = "txtYS"
        Me.txtYS.Size = New System.Drawing.Size(42, 20)
        Me.txtYS.TabIndex = 6
        '
        'fraParam_YS
        '
        Me.fraParam_YS.Controls.Add(Me.radProb_YS)
        Me.fraParam_YS.Controls.Add(Me.radDeter_YS)
        Me.fraParam_YS.Location = New System.Drawing.Point(7, 19)
        Me.fraParam_YS.Name = "fraParam_YS"
        Me.fraParam_YS.Size = New System.Drawing.Size(167, 64)
        Me.fraParam_YS.TabIndex = 0
        Me.fraParam_YS.TabStop = False
        Me.fraParam_YS.Text = "Parameter Type"
        '
        'radProb_YS
        '
        Me.radProb_YS.AutoSize = True
        Me.radProb_YS.Location = New System.Drawing.Point(17, 39)
        Me.radProb_YS.Name = "radProb_YS"
        Me.radProb_YS.Size = New System.Drawing.Size(81, 17)
        Me.radProb_YS.TabIndex = 1
        Me.radProb_YS.TabStop = True
        Me.radProb_YS.Text = "Probabilistic"
        Me.radProb_YS.UseVisualStyleBackColor = True
        '
        'radDeter_YS
        '
        Me.radDeter_YS.AutoSize = True
        Me.radDeter_YS.Location = New System.Drawing.Point(17, 19)
        Me.radDeter_YS.Name = "radDeter_YS"
        Me.radDeter_YS.Size = New System.Drawing.Size(85, 17)
        Me.radDeter_YS.TabIndex = 0
        Me.radDeter_YS.TabStop = True
        Me.radDeter_YS.Text = "Deterministic"
        Me.radDeter_YS.UseVisualStyleBackColor = True
        '
        'lblYS
        '
        Me.lblYS.Location = New System.Drawing.Point(9, 143)
        Me.lblYS.Name = "lblYS"
        Me.lblYS.Size = New System.Drawing.Size(88, 20)
        Me.lblYS.TabIndex = 5
        Me.lblYS.Text = "YS:"
        '
        'fraMtlFtg
        '
        Me.fraMtlFtg.Controls.Add(Me.chkPlot_Mtlm)
        Me.fraMtlFtg.Controls.Add(Me.lblStdDev_Mtlm)
        Me.fraMtlFtg.Controls.Add(Me.txtStdDev_Mtlm)
        Me.fraMtlFtg.Controls.Add(Me.lblMean_Mtlm)
        Me.fraMtlFtg.Controls.Add(Me.txtMean_Mtlm)
        Me.fraMtlFtg.Controls.Add(Me.cboType_Mtlm)
        Me.fraMtlFtg.Controls.Add(Me.fraType_Mtlm)
        Me.fraMtlFtg.Controls.Add(Me.txtMtlm)
        Me.fraMtlFtg.Controls.Add(Me.lblMtlm)
        Me.fraMtlFtg.Controls.Add(Me.chkPlot_MtlC)
        Me.fraMtlFtg.Controls.Add(Me.fraType_C)
        Me.fraMtlFtg.Controls.Add(Me.lblMean_Mtlc)
        Me.fraMtlFtg.Controls.Add(Me.lblStdDev_MtlC)
        Me.fraMtlFtg.Controls.Add(Me.cboType_MtlC)
        Me.fraMtlFtg.Controls.Add(Me.txtMean_Mtlc)
        Me.fraMtlFtg.Controls.Add(Me.txtStdDev_MtlC)
        Me.fraMtlFtg.Controls.Add(Me.lblMtl_C)
        Me.fraMtlFtg.Controls.Add(Me.txtMtl_C)
        Me.fraMtlFtg.Location = New System.Drawing.Point(9, 6)
        Me.fraMtlFtg.Name = "fraMtlFtg"
        Me.fraMtlFtg.Size = New System.Drawing.Size(295, 215)
        Me.fraMtlFtg.TabIndex = 0
        Me.fraMtlFtg.TabStop = False
        Me.fraMtlFtg.Text = "Fatigue Materials: da/dn"
        '
        'chkPlot_Mtlm
        '
        Me.chkPlot_Mtlm.AutoSize = True
        Me.chkPlot_Mtlm.Enabled = False
        Me.chkPlot_Mtlm.Location = New System.Drawing.Point(158, 190)
        Me.chkPlot_Mtlm.Name = "chkPlot_Mtlm"
        Me.chkPlot_Mtlm.Size = New System.Drawing.Size(75, 17)
        Me.chkPlot_Mtlm.TabIndex = 17
        Me.chkPlot_Mtlm.Text = "Plot Visual"
        Me.chkPlot_Mtlm.UseVisualStyleBackColor = True
        '
        'lblStdDev_Mtlm
        '
        Me.lblStdDev_Mtlm.Location = New System.Drawing.Point(155, 162)
        Me.lblStdDev_Mtlm.Name = "lblStdDev_Mtlm"
        Me.lblStdDev_Mtlm.Size = New System.Drawing.Size(63, 20)
        Me.lblStdDev_Mtlm.TabIndex = 15
        Me.lblStdDev_Mtlm.Text = "Std Dev:"
        '
        'txtStdDev_Mtlm
        '
        Me.txtStdDev_Mtlm.Location = New System.Drawing.Point(224, 162)
        Me.txtStdDev_Mtlm.Name = "txtStdDev_Mtlm"
        Me.txtStdDev_Mtlm.Size = New System.Drawing.Size(65, 20)
        Me.txtStdDev_Mtlm.TabIndex = 16
        '
        'lblMean_Mtlm
        '
        Me.lblMean_Mtlm.Location = New System.Drawing.Point(155, 136)
        Me.lblMean_Mtlm.Name = "lblMean_Mtlm"
        Me.lblMean_Mtlm.Size = New System.Drawing.Size(63, 19)
        Me.lblMean_Mtlm.TabIndex = 11
        Me.lblMean_Mtlm.Text = "Mean:"
        '
        'txtMean_Mtlm
        '
        Me.txtMean_Mtlm.Location = New System.Drawing.Point(224, 136)
        Me.txtMean_Mtlm.Name = "txtMean_Mtlm"
        Me.txtMean_Mtlm.Size = New System.Drawing.Size(65, 20)
        Me.txtMean_Mtlm.TabIndex = 12
        '
        'cboType_Mtlm
        '
        Me.cboType_Mtlm.FormattingEnabled = True
        Me.cboType_Mtlm.Items.AddRange(New Object() {"Normal", "LogNormal", "Weibull", "Uniform"})
        Me.cboType_Mtlm.Location = New System.Drawing.Point(158, 99)
        Me.cboType_Mtlm.Name = "cboType_Mtlm"
        Me.cboType_Mtlm.Size = New System.Drawing.Size(131, 21)
        Me.cboType_Mtlm.TabIndex = 10
        '
        'fraType_Mtlm
        '
        Me.fraType_Mtlm.Controls.Add(Me.radProb_Mtlm)
        Me.fraType_Mtlm.Controls.Add(Me.radDeter_Mtlm)
        Me.fraType_Mtlm.Location = New System.Drawing.Point(153, 19)
        Me.fraType_Mtlm.Name = "fraType_Mtlm"
        Me.fraType_Mtlm.Size = New System.Drawing.Size(136, 64)
        Me.fraType_Mtlm.TabIndex = 9
        Me.fraType_Mtlm.TabStop = False
        Me.fraType_Mtlm.Text = "m"
        '
        'radProb_Mtlm
        '
        Me.radProb_Mtlm.AutoSize = True
        Me.radProb_Mtlm.Location = New System.Drawing.Point(21, 39)
        Me.radProb_Mtlm.Name = "radProb_Mtlm"
        Me.radProb_Mtlm.Size = New System.Drawing.Size(81, 17)
        Me.radProb_Mtlm.TabIndex = 1
        Me.radProb_Mtlm.TabStop = True
        Me.radProb_Mtlm.Text = "Probabilistic"
        Me.radProb_Mtlm.UseVisualStyleBackColor = True
        '
        'radDeter_Mtlm
        '
        Me.radDeter_Mtlm.AutoSize = True
        Me.radDeter_Mtlm.Location = New System.Drawing.Point(21, 19)
        Me.radDeter_Mtlm.Name = "radDeter_Mtlm"
        Me.radDeter_Mtlm.Size = New System.Drawing.Size(85, 17)
        Me.radDeter_Mtlm.TabIndex = 0
        Me.radDeter_Mtlm.TabStop = True
        Me.radDeter_Mtlm.Text = "Deterministic"
        Me.radDeter_Mtlm.UseVisualStyleBackColor = True
        '
        'txtMtlm
        '
        Me.txtMtlm.Location = New System.Drawing.Point(224, 151)
        Me.txtMtlm.Name = "txtMtlm"
        Me.txtMtlm.Size = New System.Drawing.Size(65, 20)
        Me.txtMtlm.TabIndex = 14
        '
        'lblMtlm
        '
        Me.lblMtlm.Location = New System.Drawing.Point(155, 151)
        Me.lblMtlm.Name = "lblMtlm"
        Me.lblMtlm.Size = New System.Drawing.Size(61, 18)
        Me.lblMtlm.TabIndex = 13
        Me.lblMtlm.Text = "m:"
        '
        'chkPlot_MtlC
        '
        Me.chkPlot_MtlC.AutoSize = True
        Me.chkPlot_MtlC.Enabled = False
        Me.chkPlot_MtlC.Location = New System.Drawing.Point(6, 190)
        Me.chkPlot_MtlC.Name = "chkPlot_MtlC"
        Me.chkPlot_MtlC.Size = New System.Drawing.Size(75, 17)
        Me.chkPlot_MtlC.TabIndex = 8
        Me.chkPlot_MtlC.Text = "Plot Visual"
        Me.chkPlot_MtlC.UseVisualStyleBackColor = True
        '
        'fraType_C
        '
        Me.fraType_C.Controls.Add(Me.radProb_MtlC)
        Me.fraType_C.Controls.Add(Me.radDeter_MtlC)
        Me.fraType_C.Location = New System.Drawing.Point(10, 19)
        Me.fraType_C.Name = "fraType_C"
        Me.fraType_C.Size = New System.Drawing.Size(137, 64)
        Me.fraType_C.TabIndex = 0
        Me.fraType_C.TabStop = False
        Me.fraType_C.Text = "C (m/(MPa(mm^0.5))^m)"
        '
        'radProb_MtlC
        '
        Me.radProb_MtlC.AutoSize = True
        Me.radProb_MtlC.Location = New System.Drawing.Point(19, 39)
        Me.radProb_MtlC.Name = "radProb_MtlC"
        Me.radProb_MtlC.Size = New System.Drawing.Size(81, 17)
        Me.radProb_MtlC.TabIndex = 1
        Me.radProb_MtlC.TabStop = True
        Me.radProb_MtlC.Text = "Probabilistic"
        Me.radProb_MtlC.UseVisualStyleBackColor = True
        '
        'radDeter_MtlC
        '
        Me.radDeter_MtlC.AutoSize = True
        Me.radDeter_MtlC.Location = New System.Drawing.Point(19, 19)
        Me.radDeter_MtlC.Name = "radDeter_MtlC"
        Me.radDeter_MtlC.Size = New System.Drawing.Size(85, 17)
        Me.radDeter_MtlC.TabIndex = 0
        Me.radDeter_MtlC.TabStop = True
        Me.radDeter_MtlC.Text = "Deterministic"
        Me.radDeter_MtlC.UseVisualStyleBackColor = True
        '
        'lblMean_Mtlc
        '
        Me.lblMean_Mtlc.Location = New System.Drawing.Point(9, 136)
        Me.lblMean_Mtlc.Name = "lblMean_Mtlc"
        Me.lblMean_Mtlc.Size = New System.Drawing.Size(61, 19)
        Me.lblMean_Mtlc.TabIndex = 2
        Me.lblMean_Mtlc.Text = "Mean:"
        '
        'lblStdDev_MtlC
        '
        Me.lblStdDev_MtlC.Location = New System.Drawing.Point(9, 162)
        Me.lblStdDev_MtlC.Name = "lblStdDev_MtlC"
        Me.lblStdDev_MtlC.Size = New System.Drawing.Size(61, 20)
        Me.lblStdDev_MtlC.TabIndex = 6
        Me.lblStdDev_MtlC.Text = "Std Dev:"
        '
        'cboType_MtlC
        '
        Me.cboType_MtlC.FormattingEnabled = True
        Me.cboType_MtlC.Items.AddRange(New Object() {"Normal", "LogNormal", "Weibull", "Uniform"})
        Me.cboType_MtlC.Location = New System.Drawing.Point(12, 99)
        Me.cboType_MtlC.Name = "cboType_MtlC"
        Me.cboType_MtlC.Size = New System.Drawing.Size(131, 21)
        Me.cboType_MtlC.TabIndex = 1
        '
        'txtMean_Mtlc
        '
        Me.txtMean_Mtlc.Location = New System.Drawing.Point(76, 135)
        Me.txtMean_Mtlc.Name = "txtMean_Mtlc"
        Me.txtMean_Mtlc.Size = New System.Drawing.Size(65, 20)
        Me.txtMean_Mtlc.TabIndex = 4
        '
        'txtStdDev_MtlC
        '
        Me.txtStdDev_MtlC.Location = New System.Drawing.Point(76, 162)
        Me.txtStdDev_MtlC.Name = "txtStdDev_MtlC"
        Me.txtStdDev_MtlC.Size = New System.Drawing.Size(65, 20)
        Me.txtStdDev_MtlC.TabIndex = 7
        '
        'lblMtl_C
        '
        Me.lblMtl_C.Location = New System.Drawing.Point(9, 151)
        Me.lblMtl_C.Name = "lblMtl_C"
        Me.lblMtl_C.Size = New System.Drawing.Size(61, 18)
        Me.lblMtl_C.TabIndex = 3
        Me.lblMtl_C.Text = "C:"
        '
        'txtMtl_C
        '
        Me.txtMtl_C.Location = New System.Drawing.Point(76, 151)
        Me.txtMtl_C.Name = "txtMtl_C"
        Me.txtMtl_C.Size = New System.Drawing.Size(65, 20)
        Me.txtMtl_C.TabIndex = 5
        '
        'tabTolerancesq
        '
        Me.tabTolerancesq.BackColor = System.Drawing.Color.White
        Me.tabTolerancesq.Controls.Add(Me.txtDesignLife)
        Me.tabTolerancesq.Controls.Add(Me.txtTargetFailProb)
        Me.tabTolerancesq.Controls.Add(Me.lblDesignLife)
        Me.tabTolerancesq.Controls.Add(Me.txtConvergeTol)
        Me.tabTolerancesq.Controls.Add(Me.lblUnitsDesignLife)
        Me.tabTolerancesq.Controls.Add(Me.lblTargetFailProb)
        Me.tabTolerancesq.Controls.Add(Me.fraCrackGrowthLmts)
        Me.tabTolerancesq.Controls.Add(Me.lblConvergeTol)
        Me.tabTolerancesq.Controls.Add(Me.txtSIFThresh)
        Me.tabTolerancesq.Controls.Add(Me.lblSIFThresh)
        Me.tabTolerancesq.Controls.Add(Me.lblUnitsSIFThresh)
        Me.tabTolerancesq.Location = New System.Drawing.Point(4, 22)
        Me.tabTolerancesq.Name = "tabTolerancesq"
        Me.tabTolerancesq.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTolerancesq.Size = New System.Drawing.Size(885, 546)
        Me.tabTolerancesq.TabIndex = 4
        Me.tabTolerancesq.Text = "Tolerances"
        '
        'txtDesignLife
        '
        Me.txtDesignLife.Location = New System.Drawing.Point(186, 204)
        Me.txtDesignLife.Name = "txtDesignLife"
        Me.txtDesignLife.Size = New System.Drawing.Size(53, 20)
        Me.txtDesignLife.TabIndex = 9
        '
        'txtTargetFailProb
        '
        Me.txtTargetFailProb.Location = New System.Drawing.Point(186, 178)
        Me.txtTargetFailProb.Name = "txtTargetFailProb"
        Me.txtTargetFailProb.Size = New System.Drawing.Size(53, 20)
        Me.txtTargetFailProb.TabIndex = 7
        '
        'lblDesignLife
        '
        Me.lblDesignLife.AutoSize = True
        Me.lblDesignLife.Location = New System.Drawing.Point(25, 210)
        Me.lblDesignLife.Name = "lblDesignLife"
        Me.lblDesignLife.Size = New System.Drawing.Size(63, 13)
        Me.lblDesignLife.TabIndex = 8
        Me.lblDesignLife.Text = "Design Life:"
        '
        'txtConvergeTol
        '
        Me.txtConvergeTol.Location = New System.Drawing.Point(186, 153)
        Me.txtConvergeTol.Name = "txtConvergeTol"
        Me.txtConvergeTol.Size = New System.Drawing.Size(53, 20)
        Me.txtConvergeTol.TabIndex = 5
        '
        'lblUnitsDesignLife
        '
        Me.lblUnitsDesignLife.AutoSize = True
        Me.lblUnitsDesignLife.Location = New System.Drawing.Point(250, 207)
        Me.lblUnitsDesignLife.Name = "lblUnitsDesignLife"
        Me.lblUnitsDesignLife.Size = New System.Drawing.Size(32, 13)
        Me.lblUnitsDesignLife.TabIndex = 10
        Me.lblUnitsDesignLife.Text = "years"
        '
        'lblTargetFailProb
        '
        Me.lblTargetFailProb.AutoSize = True
        Me.lblTargetFailProb.Location = New System.Drawing.Point(25, 185)
        Me.lblTargetFailProb.Name = "lblTargetFailProb"
        Me.lblTargetFailProb.Size = New System.Drawing.Size(126, 13)
        Me.lblTargetFailProb.TabIndex = 6
        Me.lblTargetFailProb.Text = "Target Failure Probability:"
        '
        'fraCrackGrowthLmts
        '
        Me.fraCrackGrowthLmts.Controls.Add(Me.txtEndTimeLmt)
        Me.fraCrackGrowthLmts.Controls.Add(Me.txtCrackSizeLmt)
        Me.fraCrackGrowthLmts.Controls.Add(Me.lblEndTimeLmt)
        Me.fraCrackGrowthLmts.Controls.Add(Me.lblUnitsEndTimeLmt)
        Me.fraCrackGrowthLmts.Controls.Add(Me.lblUntisCrackSizeLmt)
        Me.fraCrackGrowthLmts.Controls.Add(Me.lblCrackSizeLmt)
        Me.fraCrackGrowthLmts.Location = New System.Drawing.Point(12, 27)
        Me.fraCrackGrowthLmts.Name = "fraCrackGrowthLmts"
        Me.fraCrackGrowthLmts.Size = New System.Drawing.Size(290, 75)
        Me.fraCrackGrowthLmts.TabIndex = 0
        Me.fraCrackGrowthLmts.TabStop = False
        Me.fraCrackGrowthLmts.Text = "Crack Growth Limits"
        '
        'txtEndTimeLmt
        '
        Me.txtEndTimeLmt.Location = New System.Drawing.Point(174, 45)
        Me.txtEndTimeLmt.Name = "txtEndTimeLmt"
        Me.txtEndTimeLmt.Size = New System.Drawing.Size(53, 20)
        Me.txtEndTimeLmt.TabIndex = 4
        '
        'txtCrackSizeLmt
        '
        Me.txtCrackSizeLmt.Location = New System.Drawing.Point(174, 19)
        Me.txtCrackSizeLmt.Name = "txtCrackSizeLmt"
        Me.txtCrackSizeLmt.Size = New System.Drawing.Size(53, 20)
        Me.txtCrackSizeLmt.TabIndex = 1
        '
        'lblEndTimeLmt
        '
        Me.lblEndTimeLmt.AutoSize = True
        Me.lblEndTimeLmt.Location = New System.Drawing.Point(13, 48)
        Me.lblEndTimeLmt.Name = "lblEndTimeLmt"
        Me.lblEndTimeLmt.Size = New System.Drawing.Size(55, 13)
        Me.lblEndTimeLmt.TabIndex = 3
        Me.lblEndTimeLmt.Text = "End Time:"
        '
        'lblUnitsEndTimeLmt
        '
        Me.lblUnitsEndTimeLmt.AutoSize = True
        Me.lblUnitsEndTimeLmt.Location = New System.Drawing.Point(238, 45)
        Me.lblUnitsEndTimeLmt.Name = "lblUnitsEndTimeLmt"
        Me.lblUnitsEndTimeLmt.Size = New System.Drawing.Size(32, 13)
        Me.lblUnitsEndTimeLmt.TabIndex = 5
        Me.lblUnitsEndTimeLmt.Text = "years"
        '
        'lblUntisCrackSizeLmt
        '
        Me.lblUntisCrackSizeLmt.AutoSize = True
        Me.lblUntisCrackSizeLmt.Location = New System.Drawing.Point(238, 19)
        Me.lblUntisCrackSizeLmt.Name = "lblUntisCrackSizeLmt"
        Me.lblUntisCrackSizeLmt.Size = New System.Drawing.Size(15, 13)
        Me.lblUntisCrackSizeLmt.TabIndex = 2
        Me.lblUntisCrackSizeLmt.Text = "%"
        '
        'lblCrackSizeLmt
        '
        Me.lblCrackSizeLmt.AutoSize = True
        Me.lblCrackSizeLmt.Location = New System.Drawing.Point(13, 22)
        Me.lblCrackSizeLmt.Name = "lblCrackSizeLmt"
        Me.lblCrackSizeLmt.Size = New System.Drawing.Size(61, 13)
        Me.lblCrackSizeLmt.TabIndex = 0
        Me.lblCrackSizeLmt.Text = "Crack Size:"
        '
        'lblConvergeTol
        '
        Me.lblConvergeTol.AutoSize = True
        Me.lblConvergeTol.Location = New System.Drawing.Point(25, 159)
        Me.lblConvergeTol.Name = "lblConvergeTol"
        Me.lblConvergeTol.Size = New System.Drawing.Size(156, 13)
        Me.lblConvergeTol.TabIndex = 4
        Me.lblConvergeTol.Text = "Convergence Tolerance (COV):"
        '
        'txtSIFThresh
        '
        Me.txtSIFThresh.Location = New System.Drawing.Point(186, 127)
        Me.txtSIFThresh.Name = "txtSIFThresh"
        Me.txtSIFThresh.Size = New System.Drawing.Size(53, 20)
        Me.txtSIFThresh.TabIndex = 2
        '
        'lblSIFThresh
        '
        Me.lblSIFThresh.AutoSize = True
        Me.lblSIFThresh.Location = New System.Drawing.Point(25, 133)
        Me.lblSIFThresh.Name = "lblSIFThresh"
        Me.lblSIFThresh.Size = New System.Drawing.Size(76, 13)
        Me.lblSIFThresh.TabIndex = 1
        Me.lblSIFThresh.Text = "SIF Threshold:"
        '
        'lblUnitsSIFThresh
        '
        Me.lblUnitsSIFThresh.AutoSize = True
        Me.lblUnitsSIFThresh.Location = New System.Drawing.Point(250, 130)
        Me.lblUnitsSIFThresh.Name = "lblUnitsSIFThresh"
        Me.lblUnitsSIFThresh.Size = New System.Drawing.Size(69, 13)
        Me.lblUnitsSIFThresh.TabIndex = 3
        Me.lblUnitsSIFThresh.Text = "MPa-mm^0.5"
        '
        'tabRun
        '
        Me.tabRun.BackColor = System.Drawing.Color.White
        Me.tabRun.Controls.Add(Me.lblRunXofY)
        Me.tabRun.Controls.Add(Me.cmdStop)
        Me.tabRun.Controls.Add(Me.lblFileXofY)
        Me.tabRun.Controls.Add(Me.pbRunProgress)
        Me.tabRun.Controls.Add(Me.cmdRunProgress)
        Me.tabRun.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabRun.Location = New System.Drawing.Point(4, 22)
        Me.tabRun.Name = "tabRun"
        Me.tabRun.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRun.Size = New System.Drawing.Size(885, 546)
        Me.tabRun.TabIndex = 5
        Me.tabRun.Text = "Run"
        '
        'lblRunXofY
        '
        Me.lblRunXofY.AutoSize = True
        Me.lblRunXofY.Location = New System.Drawing.Point(359, 270)
        Me.lblRunXofY.Name = "lblRunXofY"
        Me.lblRunXofY.Size = New System.Drawing.Size(116, 20)
        Me.lblRunXofY.TabIndex = 2
        Me.lblRunXofY.Text = "Block Number: "
        '
        'cmdStop
        '
        Me.cmdStop.Location = New System.Drawing.Point(359, 442)
        Me.cmdStop.Name = "cmdStop"
        Me.cmdStop.Size = New System.Drawing.Size(165, 52)
        Me.cmdStop.TabIndex = 4
        Me.cmdStop.Text = "STOP RUN"
        Me.cmdStop.UseVisualStyleBackColor = True
        '
        'lblFileXofY
        '
        Me.lblFileXofY.AutoSize = True
        Me.lblFileXofY.Location = New System.Drawing.Point(359, 314)
        Me.lblFileXofY.Name = "lblFileXofY"
        Me.lblFileXofY.Size = New System.Drawing.Size(151, 20)
        Me.lblFileXofY.TabIndex = 3
        Me.lblFileXofY.Text = "Simulation Number: "
        '
        'pbRunProgress
        '
        Me.pbRunProgress.Location = New System.Drawing.Point(20, 202)
        Me.pbRunProgress.Name = "pbRunProgress"
        Me.pbRunProgress.Size = New System.Drawing.Size(844, 18)
        Me.pbRunProgress.TabIndex = 1
        Me.pbRunProgress.UseWaitCursor = True
        '
        'cmdRunProgress
        '
        Me.cmdRunProgress.Location = New System.Drawing.Point(359, 109)
        Me.cmdRunProgress.Name = "cmdRunProgress"
        Me.cmdRunProgress.Size = New System.Drawing.Size(166, 55)
        Me.cmdRunProgress.TabIndex = 0
        Me.cmdRunProgress.Text = "Run"
        Me.cmdRunProgress.UseVisualStyleBackColor = True
        '
        'tabResults
        '
        Me.tabResults.BackColor = System.Drawing.Color.White
        Me.tabResults.Controls.Add(Me.cmdReadResFile)
        Me.tabResults.Controls.Add(Me.lblNumSims)
        Me.tabResults.Controls.Add(Me.lblResCOV)
        Me.tabResults.Controls.Add(Me.fraChartRads)
        Me.tabResults.Controls.Add(Me.txtNumSimsRun)
        Me.tabResults.Controls.Add(Me.lbl95ConInt)
        Me.tabResults.Controls.Add(Me.txtResCOV)
        Me.tabResults.Controls.Add(Me.txt95ConInt)
        Me.tabResults.Controls.Add(Me.lblProbOfFail)
        Me.tabResults.Controls.Add(Me.txtProbOfFail)
        Me.tabResults.Controls.Add(Me.chrtProbFinal)
        Me.tabResults.Location = New System.Drawing.Point(4, 22)
        Me.tabResults.Name = "tabResults"
        Me.tabResults.Padding = New System.Windows.Forms.Padding(3)
        Me.tabResults.Size = New System.Drawing.Size(885, 546)
        Me.tabResults.TabIndex = 6
        Me.tabResults.Text = "Results"
        '
        'cmdReadResFile
        '
        Me.cmdReadResFile.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmdReadResFile.Location = New System.Drawing.Point(22, 495)
        Me.cmdReadResFile.Name = "cmdReadResFile"
        Me.cmdReadResFile.Size = New System.Drawing.Size(206, 30)
        Me.cmdReadResFile.TabIndex = 9
        Me.cmdReadResFile.Text = "Read Results File"
    End Sub

End Class

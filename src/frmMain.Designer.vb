Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.tabFlawCheck = New System.Windows.Forms.TabControl
        Me.tabRainFlow = New System.Windows.Forms.TabPage
        Me.cmdRainHelp = New System.Windows.Forms.Button
        Me.cmdRainPrintChart = New System.Windows.Forms.Button
        Me.cmdRainSave = New System.Windows.Forms.Button
        Me.cmdRainReset = New System.Windows.Forms.Button
        Me.cmdRainSaveChart = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.cmdRainSummary = New System.Windows.Forms.Button
        Me.fraRainChart = New System.Windows.Forms.GroupBox
        Me.txtRainBinRange = New System.Windows.Forms.TextBox
        Me.txtRainMnBin = New System.Windows.Forms.TextBox
        Me.cmdRainRefresh = New System.Windows.Forms.Button
        Me.txtRainYAxis = New System.Windows.Forms.TextBox
        Me.cboRainChart = New System.Windows.Forms.ComboBox
        Me.cmdRainChrtMoveNext = New System.Windows.Forms.Button
        Me.cmdRainChrtMovePrev = New System.Windows.Forms.Button
        Me.lblRainBinSz = New System.Windows.Forms.Label
        Me.lblRainBinRgUnits = New System.Windows.Forms.Label
        Me.lblRainMnBin = New System.Windows.Forms.Label
        Me.lblRainMnBinUnits = New System.Windows.Forms.Label
        Me.lblRainYAxis = New System.Windows.Forms.Label
        Me.lblRainSmallCyc = New System.Windows.Forms.Label
        Me.lblRainSmallCycle = New System.Windows.Forms.Label
        Me.lblRainNumCycles = New System.Windows.Forms.Label
        Me.lblRainTotCycs = New System.Windows.Forms.Label
        Me.fraLdData = New System.Windows.Forms.GroupBox
        Me.cmdLoadQYC = New System.Windows.Forms.Button
        Me.chkLoadQYC = New System.Windows.Forms.CheckBox
        Me.cmdRainNew = New System.Windows.Forms.Button
        Me.cmdRainAppend = New System.Windows.Forms.Button
        Me.cmdRainOpenExist = New System.Windows.Forms.Button
        Me.lblRainFileName = New System.Windows.Forms.Label
        Me.cboTypeLoad = New System.Windows.Forms.ComboBox
        Me.cboUnitsLoad = New System.Windows.Forms.ComboBox
        Me.chrtRainTab = New C1.Win.C1Chart.C1Chart
        Me.chrtRainflow3D = New C1.Win.C1Chart3D.C1Chart3D
        Me.tabFatigue = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdFtgChrtDepth = New System.Windows.Forms.Button
        Me.cmdFtgChrtLen = New System.Windows.Forms.Button
        Me.cmdFtgRun = New System.Windows.Forms.Button
        Me.lblFtgTimeUnit = New System.Windows.Forms.Label
        Me.lblFtgDeptha = New System.Windows.Forms.Label
        Me.lblFtgDepth = New System.Windows.Forms.Label
        Me.lblFtgLengthc = New System.Windows.Forms.Label
        Me.lblFtgTotCycles = New System.Windows.Forms.Label
        Me.lblFtgLength = New System.Windows.Forms.Label
        Me.lblFtgTime = New System.Windows.Forms.Label
        Me.lblFtgCycles = New System.Windows.Forms.Label
        Me.lblFtgCase = New System.Windows.Forms.Label
        Me.lblFtgDepthUnits = New System.Windows.Forms.Label
        Me.lblFtgLenUnits = New System.Windows.Forms.Label
        Me.lblFtgLife = New System.Windows.Forms.Label
        Me.lblFtgCaseName = New System.Windows.Forms.Label
        Me.chrtFtgTab = New C1.Win.C1Chart.C1Chart
        Me.cmdFtgHelp = New System.Windows.Forms.Button
        Me.cmdFtgReset = New System.Windows.Forms.Button
        Me.cmdFtgPrintChrt = New System.Windows.Forms.Button
        Me.cmdFtgSaveChrt = New System.Windows.Forms.Button
        Me.cmdFtgSaveSN = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdFtgOpts = New System.Windows.Forms.Button
        Me.cmdFtgMtl = New System.Windows.Forms.Button
        Me.cmdFtgGeometry = New System.Windows.Forms.Button
        Me.cmdFtgStresses = New System.Windows.Forms.Button
        Me.cboFtgUnits = New System.Windows.Forms.ComboBox
        Me.cboFtgForm = New System.Windows.Forms.ComboBox
        Me.cmdFtgDefineSPM = New System.Windows.Forms.Button
        Me.cmdFtgReadSPM = New System.Windows.Forms.Button
        Me.cboFtgSection = New System.Windows.Forms.ComboBox
        Me.cboFtgOrient = New System.Windows.Forms.ComboBox
        Me.cboFtgFlawType = New System.Windows.Forms.ComboBox
        Me.cboFtgLocation = New System.Windows.Forms.ComboBox
        Me.lblFtgCyclicLoad = New System.Windows.Forms.Label
        Me.lblFtgLoadToStress = New System.Windows.Forms.Label
        Me.lblFtgOR = New System.Windows.Forms.Label
        Me.tabFracture = New System.Windows.Forms.TabPage
        Me.picDelrBmp = New System.Windows.Forms.PictureBox
        Me.cmdFracSaveChrt = New System.Windows.Forms.Button
        Me.cmdFracSave = New System.Windows.Forms.Button
        Me.cmdFracPrintChrt = New System.Windows.Forms.Button
        Me.fraFracInputs = New System.Windows.Forms.GroupBox
        Me.cmdFracOpts = New System.Windows.Forms.Button
        Me.cboFracForm = New System.Windows.Forms.ComboBox
        Me.cboFracBendRest = New System.Windows.Forms.ComboBox
        Me.cboFracOpt1 = New System.Windows.Forms.ComboBox
        Me.cboFracUnits = New System.Windows.Forms.ComboBox
        Me.cmdFracFileStress = New System.Windows.Forms.Button
        Me.cmdFracMtl = New System.Windows.Forms.Button
        Me.cmdFracGeo = New System.Windows.Forms.Button
        Me.cmdFracUserStress = New System.Windows.Forms.Button
        Me.cboFracSection = New System.Windows.Forms.ComboBox
        Me.cboFracFlawType = New System.Windows.Forms.ComboBox
        Me.cboFracOrient = New System.Windows.Forms.ComboBox
        Me.cboFracLocation = New System.Windows.Forms.ComboBox
        Me.lblFracOr = New System.Windows.Forms.Label
        Me.cmdFracHelp = New System.Windows.Forms.Button
        Me.cmdFracReset = New System.Windows.Forms.Button
        Me.fraFracResults = New System.Windows.Forms.GroupBox
        Me.cmdFracChrtFAD = New System.Windows.Forms.Button
        Me.cmdFracChrtLen = New System.Windows.Forms.Button
        Me.cmdFracChrtDepth = New System.Windows.Forms.Button
        Me.cmdFracRun = New System.Windows.Forms.Button
        Me.lblLkorBrk = New System.Windows.Forms.Label
        Me.lblFracMtlUnits = New System.Windows.Forms.Label
        Me.lblFracAppKL1 = New System.Windows.Forms.Label
        Me.lblFracLenUnits = New System.Windows.Forms.Label
        Me.lblFracSFUnits = New System.Windows.Forms.Label
        Me.lblFracDepthUnits = New System.Windows.Forms.Label
        Me.lblFracSFRes = New System.Windows.Forms.Label
        Me.lblFracSF = New System.Windows.Forms.Label
        Me.lblFracMtlVal = New System.Windows.Forms.Label
        Me.lblFracMtl = New System.Windows.Forms.Label
        Me.lblFracDepthRes = New System.Windows.Forms.Label
        Me.lblFracLenRes = New System.Windows.Forms.Label
        Me.lblFracDepth = New System.Windows.Forms.Label
        Me.lblFracLen = New System.Windows.Forms.Label
        Me.lblFracResult = New System.Windows.Forms.Label
        Me.chrtFinalFail = New C1.Win.C1Chart.C1Chart
        Me.tabReport = New System.Windows.Forms.TabPage
        Me.rtfSumReport = New System.Windows.Forms.RichTextBox
        Me.cmdSumHelp = New System.Windows.Forms.Button
        Me.cmdSumSave = New System.Windows.Forms.Button
        Me.cmdSumClear = New System.Windows.Forms.Button
        Me.cmdSumUndo = New System.Windows.Forms.Button
        Me.fraSumFrac = New System.Windows.Forms.GroupBox
        Me.cmdSelectFr = New System.Windows.Forms.Button
        Me.cmdSumFracChrt = New System.Windows.Forms.Button
        Me.cmdSumFrac = New System.Windows.Forms.Button
        Me.fraSumFtg = New System.Windows.Forms.GroupBox
        Me.cmdSumFtgChrt = New System.Windows.Forms.Button
        Me.cmdFatigueChart = New System.Windows.Forms.Button
        Me.cmdSumFtg = New System.Windows.Forms.Button
        Me.fraResLoads = New System.Windows.Forms.GroupBox
        Me.cmdSumSpmChrt = New System.Windows.Forms.Button
        Me.cmdSumSpm = New System.Windows.Forms.Button
        Me.cmdSelectSpm = New System.Windows.Forms.Button
        Me.cmdSumTitlePage = New System.Windows.Forms.Button
        Me.fraSumBatch = New System.Windows.Forms.GroupBox
        Me.cmdSumBatch = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdBatchForm = New System.Windows.Forms.Button
        Me.cmdLogo = New System.Windows.Forms.Button
        Me.cmdProbabalistic = New System.Windows.Forms.Button
        Me.cmdABSInfo = New System.Windows.Forms.Button
        Me.tabFlawCheck.SuspendLayout()
        Me.tabRainFlow.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.fraRainChart.SuspendLayout()
        Me.fraLdData.SuspendLayout()
        CType(Me.chrtRainTab, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chrtRainflow3D, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFatigue.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.chrtFtgTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.tabFracture.SuspendLayout()
        CType(Me.picDelrBmp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraFracInputs.SuspendLayout()
        Me.fraFracResults.SuspendLayout()
        CType(Me.chrtFinalFail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabReport.SuspendLayout()
        Me.fraSumFrac.SuspendLayout()
        Me.fraSumFtg.SuspendLayout()
        Me.fraResLoads.SuspendLayout()
        Me.fraSumBatch.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabFlawCheck
        '
        Me.tabFlawCheck.Controls.Add(Me.tabRainFlow)
        Me.tabFlawCheck.Controls.Add(Me.tabFatigue)
        Me.tabFlawCheck.Controls.Add(Me.tabFracture)
        Me.tabFlawCheck.Controls.Add(Me.tabReport)
        Me.tabFlawCheck.Location = New System.Drawing.Point(12, 12)
        Me.tabFlawCheck.Multiline = True
        Me.tabFlawCheck.Name = "tabFlawCheck"
        Me.tabFlawCheck.SelectedIndex = 0
        Me.tabFlawCheck.Size = New System.Drawing.Size(823, 557)
        Me.tabFlawCheck.TabIndex = 0
        '
        'tabRainFlow
        '
        Me.tabRainFlow.BackColor = System.Drawing.Color.White
        Me.tabRainFlow.Controls.Add(Me.cmdRainHelp)
        Me.tabRainFlow.Controls.Add(Me.cmdRainPrintChart)
        Me.tabRainFlow.Controls.Add(Me.cmdRainSave)
        Me.tabRainFlow.Controls.Add(Me.cmdRainReset)
        Me.tabRainFlow.Controls.Add(Me.cmdRainSaveChart)
        Me.tabRainFlow.Controls.Add(Me.Frame1)
        Me.tabRainFlow.Controls.Add(Me.fraRainChart)
        Me.tabRainFlow.Controls.Add(Me.fraLdData)
        Me.tabRainFlow.Controls.Add(Me.chrtRainTab)
        Me.tabRainFlow.Controls.Add(Me.chrtRainflow3D)
        Me.tabRainFlow.Location = New System.Drawing.Point(4, 22)
        Me.tabRainFlow.Name = "tabRainFlow"
        Me.tabRainFlow.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRainFlow.Size = New System.Drawing.Size(815, 531)
        Me.tabRainFlow.TabIndex = 0
        Me.tabRainFlow.Text = "Load Characterization"
        '
        'cmdRainHelp
        '
        Me.cmdRainHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRainHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRainHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRainHelp.Location = New System.Drawing.Point(669, 488)
        Me.cmdRainHelp.Name = "cmdRainHelp"
        Me.cmdRainHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRainHelp.Size = New System.Drawing.Size(89, 25)
        Me.cmdRainHelp.TabIndex = 40
        Me.cmdRainHelp.Text = "&Help"
        Me.cmdRainHelp.UseVisualStyleBackColor = False
        '
        'cmdRainPrintChart
        '
        Me.cmdRainPrintChart.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRainPrintChart.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRainPrintChart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRainPrintChart.Location = New System.Drawing.Point(520, 488)
        Me.cmdRainPrintChart.Name = "cmdRainPrintChart"
        Me.cmdRainPrintChart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRainPrintChart.Size = New System.Drawing.Size(89, 25)
        Me.cmdRainPrintChart.TabIndex = 39
        Me.cmdRainPrintChart.Text = "&Print Chart"
        Me.cmdRainPrintChart.UseVisualStyleBackColor = False
        '
        'cmdRainSave
        '
        Me.cmdRainSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRainSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRainSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRainSave.Location = New System.Drawing.Point(181, 488)
        Me.cmdRainSave.Name = "cmdRainSave"
        Me.cmdRainSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRainSave.Size = New System.Drawing.Size(153, 25)
        Me.cmdRainSave.TabIndex = 37
        Me.cmdRainSave.Text = "&Save Range and  Spectrum"
        Me.cmdRainSave.UseVisualStyleBackColor = False
        '
        'cmdRainReset
        '
        Me.cmdRainReset.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRainReset.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRainReset.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRainReset.Location = New System.Drawing.Point(13, 488)
        Me.cmdRainReset.Name = "cmdRainReset"
        Me.cmdRainReset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRainReset.Size = New System.Drawing.Size(89, 25)
        Me.cmdRainReset.TabIndex = 36
        Me.cmdRainReset.Text = "&Reset"
        Me.cmdRainReset.UseVisualStyleBackColor = False
        '
        'cmdRainSaveChart
        '
        Me.cmdRainSaveChart.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRainSaveChart.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRainSaveChart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRainSaveChart.Location = New System.Drawing.Point(365, 488)
        Me.cmdRainSaveChart.Name = "cmdRainSaveChart"
        Me.cmdRainSaveChart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRainSaveChart.Size = New System.Drawing.Size(89, 25)
        Me.cmdRainSaveChart.TabIndex = 38
        Me.cmdRainSaveChart.Text = "Sa&ve Chart"
        Me.cmdRainSaveChart.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Window
        Me.Frame1.Controls.Add(Me.cmdRainSummary)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(13, 185)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(331, 73)
        Me.Frame1.TabIndex = 13
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Summary Information"
        '
        'cmdRainSummary
        '
        Me.cmdRainSummary.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRainSummary.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRainSummary.Enabled = False
        Me.cmdRainSummary.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRainSummary.Location = New System.Drawing.Point(56, 24)
        Me.cmdRainSummary.Name = "cmdRainSummary"
        Me.cmdRainSummary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRainSummary.Size = New System.Drawing.Size(201, 33)
        Me.cmdRainSummary.TabIndex = 11
        Me.cmdRainSummary.Text = "View &Data Summary"
        Me.cmdRainSummary.UseVisualStyleBackColor = False
        '
        'fraRainChart
        '
        Me.fraRainChart.BackColor = System.Drawing.SystemColors.Window
        Me.fraRainChart.Controls.Add(Me.txtRainBinRange)
        Me.fraRainChart.Controls.Add(Me.txtRainMnBin)
        Me.fraRainChart.Controls.Add(Me.cmdRainRefresh)
        Me.fraRainChart.Controls.Add(Me.txtRainYAxis)
        Me.fraRainChart.Controls.Add(Me.cboRainChart)
        Me.fraRainChart.Controls.Add(Me.cmdRainChrtMoveNext)
        Me.fraRainChart.Controls.Add(Me.cmdRainChrtMovePrev)
        Me.fraRainChart.Controls.Add(Me.lblRainBinSz)
        Me.fraRainChart.Controls.Add(Me.lblRainBinRgUnits)
        Me.fraRainChart.Controls.Add(Me.lblRainMnBin)
        Me.fraRainChart.Controls.Add(Me.lblRainMnBinUnits)
        Me.fraRainChart.Controls.Add(Me.lblRainYAxis)
        Me.fraRainChart.Controls.Add(Me.lblRainSmallCyc)
        Me.fraRainChart.Controls.Add(Me.lblRainSmallCycle)
        Me.fraRainChart.Controls.Add(Me.lblRainNumCycles)
        Me.fraRainChart.Controls.Add(Me.lblRainTotCycs)
        Me.fraRainChart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraRainChart.Location = New System.Drawing.Point(13, 257)
        Me.fraRainChart.Name = "fraRainChart"
        Me.fraRainChart.Padding = New System.Windows.Forms.Padding(0)
        Me.fraRainChart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraRainChart.Size = New System.Drawing.Size(334, 217)
        Me.fraRainChart.TabIndex = 14
        Me.fraRainChart.TabStop = False
        Me.fraRainChart.Text = "Charting"
        '
        'txtRainBinRange
        '
        Me.txtRainBinRange.AcceptsReturn = True
        Me.txtRainBinRange.BackColor = System.Drawing.SystemColors.Window
        Me.txtRainBinRange.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRainBinRange.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRainBinRange.Location = New System.Drawing.Point(216, 108)
        Me.txtRainBinRange.MaxLength = 0
        Me.txtRainBinRange.Name = "txtRainBinRange"
        Me.txtRainBinRange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRainBinRange.Size = New System.Drawing.Size(57, 20)
        Me.txtRainBinRange.TabIndex = 18
        Me.txtRainBinRange.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRainMnBin
        '
        Me.txtRainMnBin.AcceptsReturn = True
        Me.txtRainMnBin.BackColor = System.Drawing.SystemColors.Window
        Me.txtRainMnBin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRainMnBin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRainMnBin.Location = New System.Drawing.Point(216, 130)
        Me.txtRainMnBin.MaxLength = 0
        Me.txtRainMnBin.Name = "txtRainMnBin"
        Me.txtRainMnBin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRainMnBin.Size = New System.Drawing.Size(57, 20)
        Me.txtRainMnBin.TabIndex = 21
        Me.txtRainMnBin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdRainRefresh
        '
        Me.cmdRainRefresh.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRainRefresh.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRainRefresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRainRefresh.Location = New System.Drawing.Point(56, 56)
        Me.cmdRainRefresh.Name = "cmdRainRefresh"
        Me.cmdRainRefresh.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRainRefresh.Size = New System.Drawing.Size(121, 33)
        Me.cmdRainRefresh.TabIndex = 14
        Me.cmdRainRefresh.Text = "Refresh Chart"
        Me.cmdRainRefresh.UseVisualStyleBackColor = False
        '
        'txtRainYAxis
        '
        Me.txtRainYAxis.AcceptsReturn = True
        Me.txtRainYAxis.BackColor = System.Drawing.SystemColors.Window
        Me.txtRainYAxis.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRainYAxis.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRainYAxis.Location = New System.Drawing.Point(216, 151)
        Me.txtRainYAxis.MaxLength = 0
        Me.txtRainYAxis.Name = "txtRainYAxis"
        Me.txtRainYAxis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRainYAxis.Size = New System.Drawing.Size(57, 20)
        Me.txtRainYAxis.TabIndex = 24
        Me.txtRainYAxis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cboRainChart
        '
        Me.cboRainChart.BackColor = System.Drawing.SystemColors.Window
        Me.cboRainChart.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboRainChart.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboRainChart.Items.AddRange(New Object() {"Load Histogram", "Load History", "Load Rate Histogram", "R-ratio Histogram"})
        Me.cboRainChart.Location = New System.Drawing.Point(56, 20)
        Me.cboRainChart.Name = "cboRainChart"
        Me.cboRainChart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboRainChart.Size = New System.Drawing.Size(201, 21)
        Me.cboRainChart.TabIndex = 13
        '
        'cmdRainChrtMoveNext
        '
        Me.cmdRainChrtMoveNext.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRainChrtMoveNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRainChrtMoveNext.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRainChrtMoveNext.Image = CType(resources.GetObject("cmdRainChrtMoveNext.Image"), System.Drawing.Image)
        Me.cmdRainChrtMoveNext.Location = New System.Drawing.Point(224, 56)
        Me.cmdRainChrtMoveNext.Name = "cmdRainChrtMoveNext"
        Me.cmdRainChrtMoveNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRainChrtMoveNext.Size = New System.Drawing.Size(33, 33)
        Me.cmdRainChrtMoveNext.TabIndex = 16
        Me.cmdRainChrtMoveNext.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdRainChrtMoveNext.UseVisualStyleBackColor = False
        '
        'cmdRainChrtMovePrev
        '
        Me.cmdRainChrtMovePrev.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRainChrtMovePrev.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRainChrtMovePrev.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRainChrtMovePrev.Image = CType(resources.GetObject("cmdRainChrtMovePrev.Image"), System.Drawing.Image)
        Me.cmdRainChrtMovePrev.Location = New System.Drawing.Point(192, 56)
        Me.cmdRainChrtMovePrev.Name = "cmdRainChrtMovePrev"
        Me.cmdRainChrtMovePrev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRainChrtMovePrev.Size = New System.Drawing.Size(33, 33)
        Me.cmdRainChrtMovePrev.TabIndex = 15
        Me.cmdRainChrtMovePrev.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdRainChrtMovePrev.UseVisualStyleBackColor = False
        '
        'lblRainBinSz
        '
        Me.lblRainBinSz.BackColor = System.Drawing.SystemColors.Window
        Me.lblRainBinSz.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRainBinSz.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRainBinSz.Location = New System.Drawing.Point(8, 109)
        Me.lblRainBinSz.Name = "lblRainBinSz"
        Me.lblRainBinSz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRainBinSz.Size = New System.Drawing.Size(201, 17)
        Me.lblRainBinSz.TabIndex = 17
        Me.lblRainBinSz.Text = "User Selected Stress Range Bin Size:"
        '
        'lblRainBinRgUnits
        '
        Me.lblRainBinRgUnits.BackColor = System.Drawing.SystemColors.Window
        Me.lblRainBinRgUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRainBinRgUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRainBinRgUnits.Location = New System.Drawing.Point(280, 109)
        Me.lblRainBinRgUnits.Name = "lblRainBinRgUnits"
        Me.lblRainBinRgUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRainBinRgUnits.Size = New System.Drawing.Size(41, 17)
        Me.lblRainBinRgUnits.TabIndex = 19
        Me.lblRainBinRgUnits.Text = "MPa"
        '
        'lblRainMnBin
        '
        Me.lblRainMnBin.BackColor = System.Drawing.SystemColors.Window
        Me.lblRainMnBin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRainMnBin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRainMnBin.Location = New System.Drawing.Point(8, 131)
        Me.lblRainMnBin.Name = "lblRainMnBin"
        Me.lblRainMnBin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRainMnBin.Size = New System.Drawing.Size(201, 17)
        Me.lblRainMnBin.TabIndex = 20
        Me.lblRainMnBin.Text = "User Selected Stress Mean Bin Size:"
        '
        'lblRainMnBinUnits
        '
        Me.lblRainMnBinUnits.BackColor = System.Drawing.SystemColors.Window
        Me.lblRainMnBinUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRainMnBinUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRainMnBinUnits.Location = New System.Drawing.Point(280, 131)
        Me.lblRainMnBinUnits.Name = "lblRainMnBinUnits"
        Me.lblRainMnBinUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRainMnBinUnits.Size = New System.Drawing.Size(41, 17)
        Me.lblRainMnBinUnits.TabIndex = 22
        Me.lblRainMnBinUnits.Text = "MPa"
        '
        'lblRainYAxis
        '
        Me.lblRainYAxis.BackColor = System.Drawing.SystemColors.Window
        Me.lblRainYAxis.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRainYAxis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRainYAxis.Location = New System.Drawing.Point(10, 152)
        Me.lblRainYAxis.Name = "lblRainYAxis"
        Me.lblRainYAxis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRainYAxis.Size = New System.Drawing.Size(193, 17)
        Me.lblRainYAxis.TabIndex = 23
        Me.lblRainYAxis.Text = "Max. Y-axis Scaling:"
        '
        'lblRainSmallCyc
        '
        Me.lblRainSmallCyc.BackColor = System.Drawing.SystemColors.Window
        Me.lblRainSmallCyc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRainSmallCyc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRainSmallCyc.Location = New System.Drawing.Point(10, 192)
        Me.lblRainSmallCyc.Name = "lblRainSmallCyc"
        Me.lblRainSmallCyc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRainSmallCyc.Size = New System.Drawing.Size(193, 17)
        Me.lblRainSmallCyc.TabIndex = 27
        Me.lblRainSmallCyc.Text = "Uncharted Cycles:"
        '
        'lblRainSmallCycle
        '
        Me.lblRainSmallCycle.BackColor = System.Drawing.SystemColors.Control
        Me.lblRainSmallCycle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRainSmallCycle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRainSmallCycle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRainSmallCycle.Location = New System.Drawing.Point(216, 192)
        Me.lblRainSmallCycle.Name = "lblRainSmallCycle"
        Me.lblRainSmallCycle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRainSmallCycle.Size = New System.Drawing.Size(57, 17)
        Me.lblRainSmallCycle.TabIndex = 28
        Me.lblRainSmallCycle.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblRainNumCycles
        '
        Me.lblRainNumCycles.BackColor = System.Drawing.SystemColors.Control
        Me.lblRainNumCycles.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRainNumCycles.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRainNumCycles.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRainNumCycles.Location = New System.Drawing.Point(216, 173)
        Me.lblRainNumCycles.Name = "lblRainNumCycles"
        Me.lblRainNumCycles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRainNumCycles.Size = New System.Drawing.Size(57, 17)
        Me.lblRainNumCycles.TabIndex = 26
        Me.lblRainNumCycles.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblRainTotCycs
        '
        Me.lblRainTotCycs.BackColor = System.Drawing.SystemColors.Window
        Me.lblRainTotCycs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRainTotCycs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRainTotCycs.Location = New System.Drawing.Point(10, 173)
        Me.lblRainTotCycs.Name = "lblRainTotCycs"
        Me.lblRainTotCycs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRainTotCycs.Size = New System.Drawing.Size(193, 17)
        Me.lblRainTotCycs.TabIndex = 25
        Me.lblRainTotCycs.Text = "Total Cycles:"
        '
        'fraLdData
        '
        Me.fraLdData.Controls.Add(Me.cmdLoadQYC)
        Me.fraLdData.Controls.Add(Me.chkLoadQYC)
        Me.fraLdData.Controls.Add(Me.cmdRainNew)
        Me.fraLdData.Controls.Add(Me.cmdRainAppend)
        Me.fraLdData.Controls.Add(Me.cmdRainOpenExist)
        Me.fraLdData.Controls.Add(Me.lblRainFileName)
        Me.fraLdData.Controls.Add(Me.cboTypeLoad)
        Me.fraLdData.Controls.Add(Me.cboUnitsLoad)
        Me.fraLdData.Location = New System.Drawing.Point(13, 17)
        Me.fraLdData.Name = "fraLdData"
        Me.fraLdData.Size = New System.Drawing.Size(331, 162)
        Me.fraLdData.TabIndex = 0
        Me.fraLdData.TabStop = False
        Me.fraLdData.Text = "Loading Data"
        '
        'cmdLoadQYC
        '
        Me.cmdLoadQYC.Enabled = False
        Me.cmdLoadQYC.Location = New System.Drawing.Point(236, 50)
        Me.cmdLoadQYC.Name = "cmdLoadQYC"
        Me.cmdLoadQYC.Size = New System.Drawing.Size(75, 23)
        Me.cmdLoadQYC.TabIndex = 17
        Me.cmdLoadQYC.Text = "Review SSI"
        Me.cmdLoadQYC.UseVisualStyleBackColor = True
        '
        'chkLoadQYC
        '
        Me.chkLoadQYC.AutoSize = True
        Me.chkLoadQYC.Location = New System.Drawing.Point(9, 50)
        Me.chkLoadQYC.Name = "chkLoadQYC"
        Me.chkLoadQYC.Size = New System.Drawing.Size(216, 17)
        Me.chkLoadQYC.TabIndex = 16
        Me.chkLoadQYC.Text = "Spectrum Severity Indicator (SSI) Option"
        Me.chkLoadQYC.UseVisualStyleBackColor = True
        '
        'cmdRainNew
        '
        Me.cmdRainNew.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRainNew.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRainNew.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRainNew.Location = New System.Drawing.Point(6, 84)
        Me.cmdRainNew.Name = "cmdRainNew"
        Me.cmdRainNew.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRainNew.Size = New System.Drawing.Size(81, 25)
        Me.cmdRainNew.TabIndex = 12
        Me.cmdRainNew.Text = "&New"
        Me.cmdRainNew.UseVisualStyleBackColor = False
        '
        'cmdRainAppend
        '
        Me.cmdRainAppend.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRainAppend.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRainAppend.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRainAppend.Location = New System.Drawing.Point(118, 85)
        Me.cmdRainAppend.Name = "cmdRainAppend"
        Me.cmdRainAppend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRainAppend.Size = New System.Drawing.Size(81, 25)
        Me.cmdRainAppend.TabIndex = 13
        Me.cmdRainAppend.Text = "&Append"
        Me.cmdRainAppend.UseVisualStyleBackColor = False
        '
        'cmdRainOpenExist
        '
        Me.cmdRainOpenExist.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRainOpenExist.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRainOpenExist.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRainOpenExist.Location = New System.Drawing.Point(230, 85)
        Me.cmdRainOpenExist.Name = "cmdRainOpenExist"
        Me.cmdRainOpenExist.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRainOpenExist.Size = New System.Drawing.Size(81, 25)
        Me.cmdRainOpenExist.TabIndex = 14
        Me.cmdRainOpenExist.Text = "&View"
        Me.cmdRainOpenExist.UseVisualStyleBackColor = False
        '
        'lblRainFileName
        '
        Me.lblRainFileName.BackColor = System.Drawing.Color.Transparent
        Me.lblRainFileName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRainFileName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRainFileName.Location = New System.Drawing.Point(8, 124)
        Me.lblRainFileName.Name = "lblRainFileName"
        Me.lblRainFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRainFileName.Size = New System.Drawing.Size(303, 26)
        Me.lblRainFileName.TabIndex = 15
        Me.lblRainFileName.Text = "File Name:   None"
        Me.lblRainFileName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cboTypeLoad
        '
        Me.cboTypeLoad.FormattingEnabled = True
        Me.cboTypeLoad.Items.AddRange(New Object() {"Stress (MPa)", "Pressure (kPa)", "Force (N)", "Moment (N-mm)", "Other (MPa/unit)"})
        Me.cboTypeLoad.Location = New System.Drawing.Point(192, 19)
        Me.cboTypeLoad.Name = "cboTypeLoad"
        Me.cboTypeLoad.Size = New System.Drawing.Size(121, 21)
        Me.cboTypeLoad.TabIndex = 1
        Me.cboTypeLoad.Text = "Load Type"
        '
        'cboUnitsLoad
        '
        Me.cboUnitsLoad.FormattingEnabled = True
        Me.cboUnitsLoad.Items.AddRange(New Object() {"Metric Units", "Imperial Units"})
        Me.cboUnitsLoad.Location = New System.Drawing.Point(6, 19)
        Me.cboUnitsLoad.Name = "cboUnitsLoad"
        Me.cboUnitsLoad.Size = New System.Drawing.Size(121, 21)
        Me.cboUnitsLoad.TabIndex = 0
        Me.cboUnitsLoad.Text = "Units"
        '
        'chrtRainTab
        '
        Me.chrtRainTab.BackColor = System.Drawing.Color.Transparent
        Me.chrtRainTab.Location = New System.Drawing.Point(353, 17)
        Me.chrtRainTab.Name = "chrtRainTab"
        Me.chrtRainTab.PropBag = resources.GetString("chrtRainTab.PropBag")
        Me.chrtRainTab.Size = New System.Drawing.Size(405, 457)
        Me.chrtRainTab.TabIndex = 41
        '
        'chrtRainflow3D
        '
        Me.chrtRainflow3D.BackColor = System.Drawing.Color.Transparent
        Me.chrtRainflow3D.ForeColor = System.Drawing.Color.Black
        Me.chrtRainflow3D.Location = New System.Drawing.Point(353, 17)
        Me.chrtRainflow3D.Name = "chrtRainflow3D"
        Me.chrtRainflow3D.PropBag = resources.GetString("chrtRainflow3D.PropBag")
        Me.chrtRainflow3D.Size = New System.Drawing.Size(405, 456)
        Me.chrtRainflow3D.TabIndex = 42
        '
        'tabFatigue
        '
        Me.tabFatigue.BackColor = System.Drawing.Color.White
        Me.tabFatigue.Controls.Add(Me.GroupBox2)
        Me.tabFatigue.Controls.Add(Me.chrtFtgTab)
        Me.tabFatigue.Controls.Add(Me.cmdFtgHelp)
        Me.tabFatigue.Controls.Add(Me.cmdFtgReset)
        Me.tabFatigue.Controls.Add(Me.cmdFtgPrintChrt)
        Me.tabFatigue.Controls.Add(Me.cmdFtgSaveChrt)
        Me.tabFatigue.Controls.Add(Me.cmdFtgSaveSN)
        Me.tabFatigue.Controls.Add(Me.GroupBox1)
        Me.tabFatigue.Location = New System.Drawing.Point(4, 22)
        Me.tabFatigue.Name = "tabFatigue"
        Me.tabFatigue.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFatigue.Size = New System.Drawing.Size(815, 531)
        Me.tabFatigue.TabIndex = 1
        Me.tabFatigue.Text = "Fatigue Analysis"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.cmdFtgChrtDepth)
        Me.GroupBox2.Controls.Add(Me.cmdFtgChrtLen)
        Me.GroupBox2.Controls.Add(Me.cmdFtgRun)
        Me.GroupBox2.Controls.Add(Me.lblFtgTimeUnit)
        Me.GroupBox2.Controls.Add(Me.lblFtgDeptha)
        Me.GroupBox2.Controls.Add(Me.lblFtgDepth)
        Me.GroupBox2.Controls.Add(Me.lblFtgLengthc)
        Me.GroupBox2.Controls.Add(Me.lblFtgTotCycles)
        Me.GroupBox2.Controls.Add(Me.lblFtgLength)
        Me.GroupBox2.Controls.Add(Me.lblFtgTime)
        Me.GroupBox2.Controls.Add(Me.lblFtgCycles)
        Me.GroupBox2.Controls.Add(Me.lblFtgCase)
        Me.GroupBox2.Controls.Add(Me.lblFtgDepthUnits)
        Me.GroupBox2.Controls.Add(Me.lblFtgLenUnits)
        Me.GroupBox2.Controls.Add(Me.lblFtgLife)
        Me.GroupBox2.Controls.Add(Me.lblFtgCaseName)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 313)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(353, 169)
        Me.GroupBox2.TabIndex = 85
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Results Information and Charting"
        '
        'cmdFtgChrtDepth
        '
        Me.cmdFtgChrtDepth.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFtgChrtDepth.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFtgChrtDepth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFtgChrtDepth.Location = New System.Drawing.Point(7, 78)
        Me.cmdFtgChrtDepth.Name = "cmdFtgChrtDepth"
        Me.cmdFtgChrtDepth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFtgChrtDepth.Size = New System.Drawing.Size(121, 23)
        Me.cmdFtgChrtDepth.TabIndex = 70
        Me.cmdFtgChrtDepth.Text = "Flaw Depth Chart"
        Me.cmdFtgChrtDepth.UseVisualStyleBackColor = False
        '
        'cmdFtgChrtLen
        '
        Me.cmdFtgChrtLen.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFtgChrtLen.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFtgChrtLen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFtgChrtLen.Location = New System.Drawing.Point(6, 105)
        Me.cmdFtgChrtLen.Name = "cmdFtgChrtLen"
        Me.cmdFtgChrtLen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFtgChrtLen.Size = New System.Drawing.Size(121, 22)
        Me.cmdFtgChrtLen.TabIndex = 71
        Me.cmdFtgChrtLen.Text = "Flaw Length Chart"
        Me.cmdFtgChrtLen.UseVisualStyleBackColor = False
        '
        'cmdFtgRun
        '
        Me.cmdFtgRun.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFtgRun.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFtgRun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFtgRun.Location = New System.Drawing.Point(7, 21)
        Me.cmdFtgRun.Name = "cmdFtgRun"
        Me.cmdFtgRun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFtgRun.Size = New System.Drawing.Size(121, 41)
        Me.cmdFtgRun.TabIndex = 69
        Me.cmdFtgRun.Text = "Run Analysis"
        Me.cmdFtgRun.UseVisualStyleBackColor = False
        '
        'lblFtgTimeUnit
        '
        Me.lblFtgTimeUnit.BackColor = System.Drawing.SystemColors.Window
        Me.lblFtgTimeUnit.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFtgTimeUnit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFtgTimeUnit.Location = New System.Drawing.Point(312, 70)
        Me.lblFtgTimeUnit.Name = "lblFtgTimeUnit"
        Me.lblFtgTimeUnit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFtgTimeUnit.Size = New System.Drawing.Size(30, 22)
        Me.lblFtgTimeUnit.TabIndex = 78
        Me.lblFtgTimeUnit.Text = "yrs"
        Me.lblFtgTimeUnit.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFtgDeptha
        '
        Me.lblFtgDeptha.BackColor = System.Drawing.SystemColors.Window
        Me.lblFtgDeptha.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFtgDeptha.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFtgDeptha.Location = New System.Drawing.Point(150, 92)
        Me.lblFtgDeptha.Name = "lblFtgDeptha"
        Me.lblFtgDeptha.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFtgDeptha.Size = New System.Drawing.Size(70, 17)
        Me.lblFtgDeptha.TabIndex = 79
        Me.lblFtgDeptha.Text = "Depth (a):"
        '
        'lblFtgDepth
        '
        Me.lblFtgDepth.BackColor = System.Drawing.SystemColors.Control
        Me.lblFtgDepth.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFtgDepth.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFtgDepth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFtgDepth.Location = New System.Drawing.Point(226, 92)
        Me.lblFtgDepth.Name = "lblFtgDepth"
        Me.lblFtgDepth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFtgDepth.Size = New System.Drawing.Size(73, 17)
        Me.lblFtgDepth.TabIndex = 80
        Me.lblFtgDepth.Text = "0"
        Me.lblFtgDepth.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFtgLengthc
        '
        Me.lblFtgLengthc.BackColor = System.Drawing.SystemColors.Window
        Me.lblFtgLengthc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFtgLengthc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFtgLengthc.Location = New System.Drawing.Point(150, 114)
        Me.lblFtgLengthc.Name = "lblFtgLengthc"
        Me.lblFtgLengthc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFtgLengthc.Size = New System.Drawing.Size(70, 17)
        Me.lblFtgLengthc.TabIndex = 82
        Me.lblFtgLengthc.Text = "Length (2c):"
        '
        'lblFtgTotCycles
        '
        Me.lblFtgTotCycles.BackColor = System.Drawing.SystemColors.Window
        Me.lblFtgTotCycles.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFtgTotCycles.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFtgTotCycles.Location = New System.Drawing.Point(150, 48)
        Me.lblFtgTotCycles.Name = "lblFtgTotCycles"
        Me.lblFtgTotCycles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFtgTotCycles.Size = New System.Drawing.Size(70, 17)
        Me.lblFtgTotCycles.TabIndex = 74
        Me.lblFtgTotCycles.Text = "Total Cycles:"
        '
        'lblFtgLength
        '
        Me.lblFtgLength.BackColor = System.Drawing.SystemColors.Control
        Me.lblFtgLength.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFtgLength.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFtgLength.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFtgLength.Location = New System.Drawing.Point(226, 114)
        Me.lblFtgLength.Name = "lblFtgLength"
        Me.lblFtgLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFtgLength.Size = New System.Drawing.Size(73, 17)
        Me.lblFtgLength.TabIndex = 83
        Me.lblFtgLength.Text = "0"
        Me.lblFtgLength.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFtgTime
        '
        Me.lblFtgTime.BackColor = System.Drawing.SystemColors.Control
        Me.lblFtgTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFtgTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFtgTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFtgTime.Location = New System.Drawing.Point(226, 70)
        Me.lblFtgTime.Name = "lblFtgTime"
        Me.lblFtgTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFtgTime.Size = New System.Drawing.Size(73, 17)
        Me.lblFtgTime.TabIndex = 77
        Me.lblFtgTime.Text = "0"
        Me.lblFtgTime.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFtgCycles
        '
        Me.lblFtgCycles.BackColor = System.Drawing.SystemColors.Control
        Me.lblFtgCycles.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFtgCycles.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFtgCycles.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFtgCycles.Location = New System.Drawing.Point(226, 48)
        Me.lblFtgCycles.Name = "lblFtgCycles"
        Me.lblFtgCycles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFtgCycles.Size = New System.Drawing.Size(73, 17)
        Me.lblFtgCycles.TabIndex = 75
        Me.lblFtgCycles.Text = "0"
        Me.lblFtgCycles.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFtgCase
        '
        Me.lblFtgCase.BackColor = System.Drawing.SystemColors.Control
        Me.lblFtgCase.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFtgCase.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFtgCase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFtgCase.Location = New System.Drawing.Point(226, 25)
        Me.lblFtgCase.Name = "lblFtgCase"
        Me.lblFtgCase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFtgCase.Size = New System.Drawing.Size(73, 17)
        Me.lblFtgCase.TabIndex = 73
        Me.lblFtgCase.Text = "0"
        Me.lblFtgCase.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFtgDepthUnits
        '
        Me.lblFtgDepthUnits.BackColor = System.Drawing.SystemColors.Window
        Me.lblFtgDepthUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFtgDepthUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFtgDepthUnits.Location = New System.Drawing.Point(308, 92)
        Me.lblFtgDepthUnits.Name = "lblFtgDepthUnits"
        Me.lblFtgDepthUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFtgDepthUnits.Size = New System.Drawing.Size(30, 17)
        Me.lblFtgDepthUnits.TabIndex = 81
        Me.lblFtgDepthUnits.Text = "mm"
        Me.lblFtgDepthUnits.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFtgLenUnits
        '
        Me.lblFtgLenUnits.BackColor = System.Drawing.SystemColors.Window
        Me.lblFtgLenUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFtgLenUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFtgLenUnits.Location = New System.Drawing.Point(308, 114)
        Me.lblFtgLenUnits.Name = "lblFtgLenUnits"
        Me.lblFtgLenUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFtgLenUnits.Size = New System.Drawing.Size(30, 17)
        Me.lblFtgLenUnits.TabIndex = 84
        Me.lblFtgLenUnits.Text = "mm"
        Me.lblFtgLenUnits.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFtgLife
        '
        Me.lblFtgLife.BackColor = System.Drawing.SystemColors.Window
        Me.lblFtgLife.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFtgLife.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFtgLife.Location = New System.Drawing.Point(150, 70)
        Me.lblFtgLife.Name = "lblFtgLife"
        Me.lblFtgLife.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFtgLife.Size = New System.Drawing.Size(70, 17)
        Me.lblFtgLife.TabIndex = 76
        Me.lblFtgLife.Text = "Life:"
        '
        'lblFtgCaseName
        '
        Me.lblFtgCaseName.BackColor = System.Drawing.SystemColors.Window
        Me.lblFtgCaseName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFtgCaseName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFtgCaseName.Location = New System.Drawing.Point(150, 25)
        Me.lblFtgCaseName.Name = "lblFtgCaseName"
        Me.lblFtgCaseName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFtgCaseName.Size = New System.Drawing.Size(188, 21)
        Me.lblFtgCaseName.TabIndex = 72
        Me.lblFtgCaseName.Text = "Case Name:"
        '
        'chrtFtgTab
        '
        Me.chrtFtgTab.BackColor = System.Drawing.Color.Transparent
        Me.chrtFtgTab.Location = New System.Drawing.Point(382, 29)
        Me.chrtFtgTab.Name = "chrtFtgTab"
        Me.chrtFtgTab.PropBag = resources.GetString("chrtFtgTab.PropBag")
        Me.chrtFtgTab.Size = New System.Drawing.Size(410, 453)
        Me.chrtFtgTab.TabIndex = 91
        '
        'cmdFtgHelp
        '
        Me.cmdFtgHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFtgHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFtgHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFtgHelp.Location = New System.Drawing.Point(695, 494)
        Me.cmdFtgHelp.Name = "cmdFtgHelp"
        Me.cmdFtgHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFtgHelp.Size = New System.Drawing.Size(89, 25)
        Me.cmdFtgHelp.TabIndex = 90
        Me.cmdFtgHelp.Text = "&Help"
        Me.cmdFtgHelp.UseVisualStyleBackColor = False
        '
        'cmdFtgReset
        '
        Me.cmdFtgReset.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFtgReset.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFtgReset.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFtgReset.Location = New System.Drawing.Point(24, 494)
        Me.cmdFtgReset.Name = "cmdFtgReset"
        Me.cmdFtgReset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFtgReset.Size = New System.Drawing.Size(89, 25)
        Me.cmdFtgReset.TabIndex = 86
        Me.cmdFtgReset.Text = "&Reset"
        Me.cmdFtgReset.UseVisualStyleBackColor = False
        '
        'cmdFtgPrintChrt
        '
        Me.cmdFtgPrintChrt.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFtgPrintChrt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFtgPrintChrt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFtgPrintChrt.Location = New System.Drawing.Point(546, 494)
        Me.cmdFtgPrintChrt.Name = "cmdFtgPrintChrt"
        Me.cmdFtgPrintChrt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFtgPrintChrt.Size = New System.Drawing.Size(89, 25)
        Me.cmdFtgPrintChrt.TabIndex = 89
        Me.cmdFtgPrintChrt.Text = "&Print Chart"
        Me.cmdFtgPrintChrt.UseVisualStyleBackColor = False
        '
        'cmdFtgSaveChrt
        '
        Me.cmdFtgSaveChrt.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFtgSaveChrt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFtgSaveChrt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFtgSaveChrt.Location = New System.Drawing.Point(391, 494)
        Me.cmdFtgSaveChrt.Name = "cmdFtgSaveChrt"
        Me.cmdFtgSaveChrt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFtgSaveChrt.Size = New System.Drawing.Size(89, 25)
        Me.cmdFtgSaveChrt.TabIndex = 88
        Me.cmdFtgSaveChrt.Text = "Sa&ve Chart"
        Me.cmdFtgSaveChrt.UseVisualStyleBackColor = False
        '
        'cmdFtgSaveSN
        '
        Me.cmdFtgSaveSN.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFtgSaveSN.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFtgSaveSN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFtgSaveSN.Location = New System.Drawing.Point(184, 494)
        Me.cmdFtgSaveSN.Name = "cmdFtgSaveSN"
        Me.cmdFtgSaveSN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFtgSaveSN.Size = New System.Drawing.Size(89, 25)
        Me.cmdFtgSaveSN.TabIndex = 87
        Me.cmdFtgSaveSN.Text = "Save Results"
        Me.cmdFtgSaveSN.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdFtgOpts)
        Me.GroupBox1.Controls.Add(Me.cmdFtgMtl)
        Me.GroupBox1.Controls.Add(Me.cmdFtgGeometry)
        Me.GroupBox1.Controls.Add(Me.cmdFtgStresses)
        Me.GroupBox1.Controls.Add(Me.cboFtgUnits)
        Me.GroupBox1.Controls.Add(Me.cboFtgForm)
        Me.GroupBox1.Controls.Add(Me.cmdFtgDefineSPM)
        Me.GroupBox1.Controls.Add(Me.cmdFtgReadSPM)
        Me.GroupBox1.Controls.Add(Me.cboFtgSection)
        Me.GroupBox1.Controls.Add(Me.cboFtgOrient)
        Me.GroupBox1.Controls.Add(Me.cboFtgFlawType)
        Me.GroupBox1.Controls.Add(Me.cboFtgLocation)
        Me.GroupBox1.Controls.Add(Me.lblFtgCyclicLoad)
        Me.GroupBox1.Controls.Add(Me.lblFtgLoadToStress)
        Me.GroupBox1.Controls.Add(Me.lblFtgOR)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 18)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(358, 280)
        Me.GroupBox1.TabIndex = 67
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Inputs"
        '
        'cmdFtgOpts
        '
        Me.cmdFtgOpts.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFtgOpts.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFtgOpts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFtgOpts.Location = New System.Drawing.Point(88, 241)
        Me.cmdFtgOpts.Name = "cmdFtgOpts"
        Me.cmdFtgOpts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFtgOpts.Size = New System.Drawing.Size(137, 23)
        Me.cmdFtgOpts.TabIndex = 66
        Me.cmdFtgOpts.Text = "&Options..."
        Me.cmdFtgOpts.UseVisualStyleBackColor = False
        '
        'cmdFtgMtl
        '
        Me.cmdFtgMtl.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFtgMtl.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFtgMtl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFtgMtl.Location = New System.Drawing.Point(176, 105)
        Me.cmdFtgMtl.Name = "cmdFtgMtl"
        Me.cmdFtgMtl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFtgMtl.Size = New System.Drawing.Size(137, 23)
        Me.cmdFtgMtl.TabIndex = 59
        Me.cmdFtgMtl.Text = "Material Properties"
        Me.cmdFtgMtl.UseVisualStyleBackColor = False
        '
        'cmdFtgGeometry
        '
        Me.cmdFtgGeometry.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFtgGeometry.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFtgGeometry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFtgGeometry.Location = New System.Drawing.Point(16, 105)
        Me.cmdFtgGeometry.Name = "cmdFtgGeometry"
        Me.cmdFtgGeometry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFtgGeometry.Size = New System.Drawing.Size(137, 23)
        Me.cmdFtgGeometry.TabIndex = 58
        Me.cmdFtgGeometry.Text = "Geometry"
        Me.cmdFtgGeometry.UseVisualStyleBackColor = False
        '
        'cmdFtgStresses
        '
        Me.cmdFtgStresses.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFtgStresses.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFtgStresses.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFtgStresses.Location = New System.Drawing.Point(88, 153)
        Me.cmdFtgStresses.Name = "cmdFtgStresses"
        Me.cmdFtgStresses.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFtgStresses.Size = New System.Drawing.Size(137, 23)
        Me.cmdFtgStresses.TabIndex = 61
        Me.cmdFtgStresses.Text = "Transfer Functions"
        Me.cmdFtgStresses.UseVisualStyleBackColor = False
        '
        'cboFtgUnits
        '
        Me.cboFtgUnits.BackColor = System.Drawing.SystemColors.Window
        Me.cboFtgUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFtgUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFtgUnits.Items.AddRange(New Object() {"Metric Units", "Imperial Units"})
        Me.cboFtgUnits.Location = New System.Drawing.Point(8, 17)
        Me.cboFtgUnits.Name = "cboFtgUnits"
        Me.cboFtgUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFtgUnits.Size = New System.Drawing.Size(153, 21)
        Me.cboFtgUnits.TabIndex = 52
        '
        'cboFtgForm
        '
        Me.cboFtgForm.BackColor = System.Drawing.SystemColors.Window
        Me.cboFtgForm.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFtgForm.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFtgForm.Items.AddRange(New Object() {"BS 7910 Crack Growth", "API RP 579 Crack Growth", "S-N Damage Analysis"})
        Me.cboFtgForm.Location = New System.Drawing.Point(168, 17)
        Me.cboFtgForm.Name = "cboFtgForm"
        Me.cboFtgForm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFtgForm.Size = New System.Drawing.Size(153, 21)
        Me.cboFtgForm.TabIndex = 53
        '
        'cmdFtgDefineSPM
        '
        Me.cmdFtgDefineSPM.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFtgDefineSPM.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFtgDefineSPM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFtgDefineSPM.Location = New System.Drawing.Point(176, 201)
        Me.cmdFtgDefineSPM.Name = "cmdFtgDefineSPM"
        Me.cmdFtgDefineSPM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFtgDefineSPM.Size = New System.Drawing.Size(137, 23)
        Me.cmdFtgDefineSPM.TabIndex = 65
        Me.cmdFtgDefineSPM.Text = "Create Spectrum"
        Me.cmdFtgDefineSPM.UseVisualStyleBackColor = False
        '
        'cmdFtgReadSPM
        '
        Me.cmdFtgReadSPM.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFtgReadSPM.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFtgReadSPM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFtgReadSPM.Location = New System.Drawing.Point(16, 201)
        Me.cmdFtgReadSPM.Name = "cmdFtgReadSPM"
        Me.cmdFtgReadSPM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFtgReadSPM.Size = New System.Drawing.Size(137, 23)
        Me.cmdFtgReadSPM.TabIndex = 63
        Me.cmdFtgReadSPM.Text = "Read Spectrum"
        Me.cmdFtgReadSPM.UseVisualStyleBackColor = False
        '
        'cboFtgSection
        '
        Me.cboFtgSection.BackColor = System.Drawing.SystemColors.Window
        Me.cboFtgSection.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFtgSection.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFtgSection.Items.AddRange(New Object() {"Curved Shell (Pipe)", "Flat Plate"})
        Me.cboFtgSection.Location = New System.Drawing.Point(16, 48)
        Me.cboFtgSection.Name = "cboFtgSection"
        Me.cboFtgSection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFtgSection.Size = New System.Drawing.Size(137, 21)
        Me.cboFtgSection.TabIndex = 54
        Me.cboFtgSection.Text = "Section Type"
        '
        'cboFtgOrient
        '
        Me.cboFtgOrient.BackColor = System.Drawing.SystemColors.Window
        Me.cboFtgOrient.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFtgOrient.Enabled = False
        Me.cboFtgOrient.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFtgOrient.Items.AddRange(New Object() {"Axial", "Circumferential"})
        Me.cboFtgOrient.Location = New System.Drawing.Point(16, 73)
        Me.cboFtgOrient.Name = "cboFtgOrient"
        Me.cboFtgOrient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFtgOrient.Size = New System.Drawing.Size(137, 21)
        Me.cboFtgOrient.TabIndex = 56
        Me.cboFtgOrient.Text = "Flaw Orientation"
        '
        'cboFtgFlawType
        '
        Me.cboFtgFlawType.BackColor = System.Drawing.SystemColors.Window
        Me.cboFtgFlawType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFtgFlawType.Enabled = False
        Me.cboFtgFlawType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFtgFlawType.Items.AddRange(New Object() {"Surface", "Through", "Embedded", "Edge"})
        Me.cboFtgFlawType.Location = New System.Drawing.Point(176, 48)
        Me.cboFtgFlawType.Name = "cboFtgFlawType"
        Me.cboFtgFlawType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFtgFlawType.Size = New System.Drawing.Size(137, 21)
        Me.cboFtgFlawType.TabIndex = 55
        Me.cboFtgFlawType.Text = "Flaw Type"
        '
        'cboFtgLocation
        '
        Me.cboFtgLocation.BackColor = System.Drawing.SystemColors.Window
        Me.cboFtgLocation.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFtgLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFtgLocation.Items.AddRange(New Object() {"Base Metal", "Weld Metal", "Weld Toe"})
        Me.cboFtgLocation.Location = New System.Drawing.Point(176, 73)
        Me.cboFtgLocation.Name = "cboFtgLocation"
        Me.cboFtgLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFtgLocation.Size = New System.Drawing.Size(137, 21)
        Me.cboFtgLocation.TabIndex = 57
        Me.cboFtgLocation.Text = "Flaw Location"
        '
        'lblFtgCyclicLoad
        '
        Me.lblFtgCyclicLoad.BackColor = System.Drawing.Color.Transparent
        Me.lblFtgCyclicLoad.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFtgCyclicLoad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFtgCyclicLoad.Location = New System.Drawing.Point(120, 185)
        Me.lblFtgCyclicLoad.Name = "lblFtgCyclicLoad"
        Me.lblFtgCyclicLoad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFtgCyclicLoad.Size = New System.Drawing.Size(81, 17)
        Me.lblFtgCyclicLoad.TabIndex = 62
        Me.lblFtgCyclicLoad.Text = "Cyclic Loading:"
        '
        'lblFtgLoadToStress
        '
        Me.lblFtgLoadToStress.BackColor = System.Drawing.Color.Transparent
        Me.lblFtgLoadToStress.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFtgLoadToStress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFtgLoadToStress.Location = New System.Drawing.Point(88, 137)
        Me.lblFtgLoadToStress.Name = "lblFtgLoadToStress"
        Me.lblFtgLoadToStress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFtgLoadToStress.Size = New System.Drawing.Size(153, 17)
        Me.lblFtgLoadToStress.TabIndex = 60
        Me.lblFtgLoadToStress.Text = "Load to Stress Conversions:"
        '
        'lblFtgOR
        '
        Me.lblFtgOR.BackColor = System.Drawing.Color.Transparent
        Me.lblFtgOR.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFtgOR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFtgOR.Location = New System.Drawing.Point(159, 203)
        Me.lblFtgOR.Name = "lblFtgOR"
        Me.lblFtgOR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFtgOR.Size = New System.Drawing.Size(17, 13)
        Me.lblFtgOR.TabIndex = 64
        Me.lblFtgOR.Text = "or"
        '
        'tabFracture
        '
        Me.tabFracture.BackColor = System.Drawing.Color.White
        Me.tabFracture.Controls.Add(Me.picDelrBmp)
        Me.tabFracture.Controls.Add(Me.cmdFracSaveChrt)
        Me.tabFracture.Controls.Add(Me.cmdFracSave)
        Me.tabFracture.Controls.Add(Me.cmdFracPrintChrt)
        Me.tabFracture.Controls.Add(Me.fraFracInputs)
        Me.tabFracture.Controls.Add(Me.cmdFracHelp)
        Me.tabFracture.Controls.Add(Me.cmdFracReset)
        Me.tabFracture.Controls.Add(Me.fraFracResults)
        Me.tabFracture.Controls.Add(Me.chrtFinalFail)
        Me.tabFracture.Location = New System.Drawing.Point(4, 22)
        Me.tabFracture.Name = "tabFracture"
        Me.tabFracture.Size = New System.Drawing.Size(815, 531)
        Me.tabFracture.TabIndex = 2
        Me.tabFracture.Text = "Failure Assessment"
        '
        'picDelrBmp
        '
        Me.picDelrBmp.BackColor = System.Drawing.SystemColors.Window
        Me.picDelrBmp.Cursor = System.Windows.Forms.Cursors.Default
        Me.picDelrBmp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picDelrBmp.Image = CType(resources.GetObject("picDelrBmp.Image"), System.Drawing.Image)
        Me.picDelrBmp.Location = New System.Drawing.Point(386, 184)
        Me.picDelrBmp.Name = "picDelrBmp"
        Me.picDelrBmp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picDelrBmp.Size = New System.Drawing.Size(25, 25)
        Me.picDelrBmp.TabIndex = 141
        Me.picDelrBmp.TabStop = False
        '
        'cmdFracSaveChrt
        '
        Me.cmdFracSaveChrt.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFracSaveChrt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFracSaveChrt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFracSaveChrt.Location = New System.Drawing.Point(364, 475)
        Me.cmdFracSaveChrt.Name = "cmdFracSaveChrt"
        Me.cmdFracSaveChrt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFracSaveChrt.Size = New System.Drawing.Size(89, 25)
        Me.cmdFracSaveChrt.TabIndex = 118
        Me.cmdFracSaveChrt.Text = "Sa&ve Chart"
        Me.cmdFracSaveChrt.UseVisualStyleBackColor = False
        '
        'cmdFracSave
        '
        Me.cmdFracSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFracSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFracSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFracSave.Location = New System.Drawing.Point(212, 475)
        Me.cmdFracSave.Name = "cmdFracSave"
        Me.cmdFracSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFracSave.Size = New System.Drawing.Size(89, 25)
        Me.cmdFracSave.TabIndex = 117
        Me.cmdFracSave.Text = "Save Results"
        Me.cmdFracSave.UseVisualStyleBackColor = False
        '
        'cmdFracPrintChrt
        '
        Me.cmdFracPrintChrt.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFracPrintChrt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFracPrintChrt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFracPrintChrt.Location = New System.Drawing.Point(519, 475)
        Me.cmdFracPrintChrt.Name = "cmdFracPrintChrt"
        Me.cmdFracPrintChrt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFracPrintChrt.Size = New System.Drawing.Size(89, 25)
        Me.cmdFracPrintChrt.TabIndex = 119
        Me.cmdFracPrintChrt.Text = "&Print Chart"
        Me.cmdFracPrintChrt.UseVisualStyleBackColor = False
        '
        'fraFracInputs
        '
        Me.fraFracInputs.BackColor = System.Drawing.SystemColors.Window
        Me.fraFracInputs.Controls.Add(Me.cmdFracOpts)
        Me.fraFracInputs.Controls.Add(Me.cboFracForm)
        Me.fraFracInputs.Controls.Add(Me.cboFracBendRest)
        Me.fraFracInputs.Controls.Add(Me.cboFracOpt1)
        Me.fraFracInputs.Controls.Add(Me.cboFracUnits)
        Me.fraFracInputs.Controls.Add(Me.cmdFracFileStress)
        Me.fraFracInputs.Controls.Add(Me.cmdFracMtl)
        Me.fraFracInputs.Controls.Add(Me.cmdFracGeo)
        Me.fraFracInputs.Controls.Add(Me.cmdFracUserStress)
        Me.fraFracInputs.Controls.Add(Me.cboFracSection)
        Me.fraFracInputs.Controls.Add(Me.cboFracFlawType)
        Me.fraFracInputs.Controls.Add(Me.cboFracOrient)
        Me.fraFracInputs.Controls.Add(Me.cboFracLocation)
        Me.fraFracInputs.Controls.Add(Me.lblFracOr)
        Me.fraFracInputs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraFracInputs.Location = New System.Drawing.Point(12, 19)
        Me.fraFracInputs.Name = "fraFracInputs"
        Me.fraFracInputs.Padding = New System.Windows.Forms.Padding(0)
        Me.fraFracInputs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraFracInputs.Size = New System.Drawing.Size(329, 233)
        Me.fraFracInputs.TabIndex = 114
        Me.fraFracInputs.TabStop = False
        Me.fraFracInputs.Text = "Inputs"
        '
        'cmdFracOpts
        '
        Me.cmdFracOpts.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFracOpts.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFracOpts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFracOpts.Location = New System.Drawing.Point(88, 200)
        Me.cmdFracOpts.Name = "cmdFracOpts"
        Me.cmdFracOpts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFracOpts.Size = New System.Drawing.Size(137, 23)
        Me.cmdFracOpts.TabIndex = 88
        Me.cmdFracOpts.Text = "Options..."
        Me.cmdFracOpts.UseVisualStyleBackColor = False
        '
        'cboFracForm
        '
        Me.cboFracForm.BackColor = System.Drawing.SystemColors.Window
        Me.cboFracForm.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFracForm.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFracForm.Items.AddRange(New Object() {"BS 7910 Level 2A", "BS 7910 Level 2B", "PRCI NG18", "API RP 579 Level 3A", "API RP 579 Level 3B", "CSA Z662-03 Annex K", "ModLnSec"})
        Me.cboFracForm.Location = New System.Drawing.Point(168, 24)
        Me.cboFracForm.Name = "cboFracForm"
        Me.cboFracForm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFracForm.Size = New System.Drawing.Size(153, 21)
        Me.cboFracForm.TabIndex = 142
        '
        'cboFracBendRest
        '
        Me.cboFracBendRest.BackColor = System.Drawing.SystemColors.Window
        Me.cboFracBendRest.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFracBendRest.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFracBendRest.Items.AddRange(New Object() {"Normal", "None (pin joint)"})
        Me.cboFracBendRest.Location = New System.Drawing.Point(176, 106)
        Me.cboFracBendRest.Name = "cboFracBendRest"
        Me.cboFracBendRest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFracBendRest.Size = New System.Drawing.Size(137, 21)
        Me.cboFracBendRest.TabIndex = 82
        Me.cboFracBendRest.Text = "Bending Restraint"
        '
        'cboFracOpt1
        '
        Me.cboFracOpt1.BackColor = System.Drawing.SystemColors.Window
        Me.cboFracOpt1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFracOpt1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFracOpt1.Items.AddRange(New Object() {"Parallel", "Perpendicular"})
        Me.cboFracOpt1.Location = New System.Drawing.Point(16, 106)
        Me.cboFracOpt1.Name = "cboFracOpt1"
        Me.cboFracOpt1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFracOpt1.Size = New System.Drawing.Size(137, 21)
        Me.cboFracOpt1.TabIndex = 81
        Me.cboFracOpt1.Text = "Flaw-Weld or Product"
        '
        'cboFracUnits
        '
        Me.cboFracUnits.BackColor = System.Drawing.SystemColors.Window
        Me.cboFracUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFracUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFracUnits.Items.AddRange(New Object() {"Metric Units", "Imperial Units"})
        Me.cboFracUnits.Location = New System.Drawing.Point(8, 24)
        Me.cboFracUnits.Name = "cboFracUnits"
        Me.cboFracUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFracUnits.Size = New System.Drawing.Size(153, 21)
        Me.cboFracUnits.TabIndex = 76
        '
        'cmdFracFileStress
        '
        Me.cmdFracFileStress.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFracFileStress.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFracFileStress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFracFileStress.Location = New System.Drawing.Point(176, 168)
        Me.cmdFracFileStress.Name = "cmdFracFileStress"
        Me.cmdFracFileStress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFracFileStress.Size = New System.Drawing.Size(137, 23)
        Me.cmdFracFileStress.TabIndex = 87
        Me.cmdFracFileStress.Text = "Read Stress File"
        Me.cmdFracFileStress.UseVisualStyleBackColor = False
        '
        'cmdFracMtl
        '
        Me.cmdFracMtl.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFracMtl.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFracMtl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFracMtl.Location = New System.Drawing.Point(176, 136)
        Me.cmdFracMtl.Name = "cmdFracMtl"
        Me.cmdFracMtl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFracMtl.Size = New System.Drawing.Size(137, 23)
        Me.cmdFracMtl.TabIndex = 84
        Me.cmdFracMtl.Text = "Material Properties"
        Me.cmdFracMtl.UseVisualStyleBackColor = False
        '
        'cmdFracGeo
        '
        Me.cmdFracGeo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFracGeo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFracGeo.Enabled = False
        Me.cmdFracGeo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFracGeo.Location = New System.Drawing.Point(16, 136)
        Me.cmdFracGeo.Name = "cmdFracGeo"
        Me.cmdFracGeo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFracGeo.Size = New System.Drawing.Size(137, 23)
        Me.cmdFracGeo.TabIndex = 83
        Me.cmdFracGeo.Text = "Geometry"
        Me.cmdFracGeo.UseVisualStyleBackColor = False
        '
        'cmdFracUserStress
        '
        Me.cmdFracUserStress.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFracUserStress.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFracUserStress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFracUserStress.Location = New System.Drawing.Point(16, 168)
        Me.cmdFracUserStress.Name = "cmdFracUserStress"
        Me.cmdFracUserStress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFracUserStress.Size = New System.Drawing.Size(137, 23)
        Me.cmdFracUserStress.TabIndex = 85
        Me.cmdFracUserStress.Text = "Define Stresses"
        Me.cmdFracUserStress.UseVisualStyleBackColor = False
        '
        'cboFracSection
        '
        Me.cboFracSection.BackColor = System.Drawing.SystemColors.Window
        Me.cboFracSection.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFracSection.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFracSection.Items.AddRange(New Object() {"Curved Shell (Pipe)", "Flat Plate"})
        Me.cboFracSection.Location = New System.Drawing.Point(16, 55)
        Me.cboFracSection.Name = "cboFracSection"
        Me.cboFracSection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFracSection.Size = New System.Drawing.Size(137, 21)
        Me.cboFracSection.TabIndex = 77
        Me.cboFracSection.Text = "Section Type"
        '
        'cboFracFlawType
        '
        Me.cboFracFlawType.BackColor = System.Drawing.SystemColors.Window
        Me.cboFracFlawType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFracFlawType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFracFlawType.Items.AddRange(New Object() {"Surface", "Through", "Embedded", "Edge"})
        Me.cboFracFlawType.Location = New System.Drawing.Point(176, 55)
        Me.cboFracFlawType.Name = "cboFracFlawType"
        Me.cboFracFlawType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFracFlawType.Size = New System.Drawing.Size(137, 21)
        Me.cboFracFlawType.TabIndex = 78
        Me.cboFracFlawType.Text = "Flaw Type"
        '
        'cboFracOrient
        '
        Me.cboFracOrient.BackColor = System.Drawing.SystemColors.Window
        Me.cboFracOrient.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFracOrient.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFracOrient.Items.AddRange(New Object() {"Axial", "Circumferential"})
        Me.cboFracOrient.Location = New System.Drawing.Point(16, 80)
        Me.cboFracOrient.Name = "cboFracOrient"
        Me.cboFracOrient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFracOrient.Size = New System.Drawing.Size(137, 21)
        Me.cboFracOrient.TabIndex = 79
        Me.cboFracOrient.Text = "Flaw Orientation"
        '
        'cboFracLocation
        '
        Me.cboFracLocation.BackColor = System.Drawing.SystemColors.Window
        Me.cboFracLocation.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFracLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFracLocation.Items.AddRange(New Object() {"Base Metal", "Weld Metal", "HAZ"})
        Me.cboFracLocation.Location = New System.Drawing.Point(176, 80)
        Me.cboFracLocation.Name = "cboFracLocation"
        Me.cboFracLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFracLocation.Size = New System.Drawing.Size(137, 21)
        Me.cboFracLocation.TabIndex = 80
        Me.cboFracLocation.Text = "Flaw Location"
        '
        'lblFracOr
        '
        Me.lblFracOr.BackColor = System.Drawing.SystemColors.Window
        Me.lblFracOr.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFracOr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFracOr.Location = New System.Drawing.Point(158, 171)
        Me.lblFracOr.Name = "lblFracOr"
        Me.lblFracOr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFracOr.Size = New System.Drawing.Size(17, 20)
        Me.lblFracOr.TabIndex = 86
        Me.lblFracOr.Text = "or"
        '
        'cmdFracHelp
        '
        Me.cmdFracHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFracHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFracHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFracHelp.Location = New System.Drawing.Point(668, 475)
        Me.cmdFracHelp.Name = "cmdFracHelp"
        Me.cmdFracHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFracHelp.Size = New System.Drawing.Size(89, 25)
        Me.cmdFracHelp.TabIndex = 120
        Me.cmdFracHelp.Text = "&Help"
        Me.cmdFracHelp.UseVisualStyleBackColor = False
        '
        'cmdFracReset
        '
        Me.cmdFracReset.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFracReset.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFracReset.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFracReset.Location = New System.Drawing.Point(60, 475)
        Me.cmdFracReset.Name = "cmdFracReset"
        Me.cmdFracReset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFracReset.Size = New System.Drawing.Size(89, 25)
        Me.cmdFracReset.TabIndex = 116
        Me.cmdFracReset.Text = "&Reset"
        Me.cmdFracReset.UseVisualStyleBackColor = False
        '
        'fraFracResults
        '
        Me.fraFracResults.BackColor = System.Drawing.SystemColors.Window
        Me.fraFracResults.Controls.Add(Me.cmdFracChrtFAD)
        Me.fraFracResults.Controls.Add(Me.cmdFracChrtLen)
        Me.fraFracResults.Controls.Add(Me.cmdFracChrtDepth)
        Me.fraFracResults.Controls.Add(Me.cmdFracRun)
        Me.fraFracResults.Controls.Add(Me.lblLkorBrk)
        Me.fraFracResults.Controls.Add(Me.lblFracMtlUnits)
        Me.fraFracResults.Controls.Add(Me.lblFracAppKL1)
        Me.fraFracResults.Controls.Add(Me.lblFracLenUnits)
        Me.fraFracResults.Controls.Add(Me.lblFracSFUnits)
        Me.fraFracResults.Controls.Add(Me.lblFracDepthUnits)
        Me.fraFracResults.Controls.Add(Me.lblFracSFRes)
        Me.fraFracResults.Controls.Add(Me.lblFracSF)
        Me.fraFracResults.Controls.Add(Me.lblFracMtlVal)
        Me.fraFracResults.Controls.Add(Me.lblFracMtl)
        Me.fraFracResults.Controls.Add(Me.lblFracDepthRes)
        Me.fraFracResults.Controls.Add(Me.lblFracLenRes)
        Me.fraFracResults.Controls.Add(Me.lblFracDepth)
        Me.fraFracResults.Controls.Add(Me.lblFracLen)
        Me.fraFracResults.Controls.Add(Me.lblFracResult)
        Me.fraFracResults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraFracResults.Location = New System.Drawing.Point(12, 259)
        Me.fraFracResults.Name = "fraFracResults"
        Me.fraFracResults.Padding = New System.Windows.Forms.Padding(0)
        Me.fraFracResults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraFracResults.Size = New System.Drawing.Size(342, 209)
        Me.fraFracResults.TabIndex = 115
        Me.fraFracResults.TabStop = False
        Me.fraFracResults.Text = "Failure Assessment Results"
        '
        'cmdFracChrtFAD
        '
        Me.cmdFracChrtFAD.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFracChrtFAD.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFracChrtFAD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFracChrtFAD.Location = New System.Drawing.Point(4, 120)
        Me.cmdFracChrtFAD.Name = "cmdFracChrtFAD"
        Me.cmdFracChrtFAD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFracChrtFAD.Size = New System.Drawing.Size(153, 25)
        Me.cmdFracChrtFAD.TabIndex = 93
        Me.cmdFracChrtFAD.Text = "Chart FAD"
        Me.cmdFracChrtFAD.UseVisualStyleBackColor = False
        '
        'cmdFracChrtLen
        '
        Me.cmdFracChrtLen.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFracChrtLen.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFracChrtLen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFracChrtLen.Location = New System.Drawing.Point(4, 90)
        Me.cmdFracChrtLen.Name = "cmdFracChrtLen"
        Me.cmdFracChrtLen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFracChrtLen.Size = New System.Drawing.Size(153, 25)
        Me.cmdFracChrtLen.TabIndex = 92
        Me.cmdFracChrtLen.Text = "Chart Flaw Length vs Time"
        Me.cmdFracChrtLen.UseVisualStyleBackColor = False
        '
        'cmdFracChrtDepth
        '
        Me.cmdFracChrtDepth.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFracChrtDepth.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFracChrtDepth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFracChrtDepth.Location = New System.Drawing.Point(4, 60)
        Me.cmdFracChrtDepth.Name = "cmdFracChrtDepth"
        Me.cmdFracChrtDepth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFracChrtDepth.Size = New System.Drawing.Size(153, 25)
        Me.cmdFracChrtDepth.TabIndex = 91
        Me.cmdFracChrtDepth.Text = "Chart Flaw Depth vs Time"
        Me.cmdFracChrtDepth.UseVisualStyleBackColor = False
        '
        'cmdFracRun
        '
        Me.cmdFracRun.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFracRun.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFracRun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFracRun.Location = New System.Drawing.Point(4, 20)
        Me.cmdFracRun.Name = "cmdFracRun"
        Me.cmdFracRun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFracRun.Size = New System.Drawing.Size(153, 30)
        Me.cmdFracRun.TabIndex = 90
        Me.cmdFracRun.Text = "Run Analysis"
        Me.cmdFracRun.UseVisualStyleBackColor = False
        '
        'lblLkorBrk
        '
        Me.lblLkorBrk.BackColor = System.Drawing.SystemColors.Window
        Me.lblLkorBrk.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLkorBrk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLkorBrk.Location = New System.Drawing.Point(8, 176)
        Me.lblLkorBrk.Name = "lblLkorBrk"
        Me.lblLkorBrk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLkorBrk.Size = New System.Drawing.Size(313, 17)
        Me.lblLkorBrk.TabIndex = 141
        Me.lblLkorBrk.Text = "Break"
        Me.lblLkorBrk.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFracMtlUnits
        '
        Me.lblFracMtlUnits.BackColor = System.Drawing.SystemColors.Window
        Me.lblFracMtlUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFracMtlUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFracMtlUnits.Location = New System.Drawing.Point(308, 60)
        Me.lblFracMtlUnits.Name = "lblFracMtlUnits"
        Me.lblFracMtlUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFracMtlUnits.Size = New System.Drawing.Size(26, 17)
        Me.lblFracMtlUnits.TabIndex = 98
        Me.lblFracMtlUnits.Text = "mm"
        '
        'lblFracAppKL1
        '
        Me.lblFracAppKL1.BackColor = System.Drawing.SystemColors.Window
        Me.lblFracAppKL1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFracAppKL1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFracAppKL1.Location = New System.Drawing.Point(160, 60)
        Me.lblFracAppKL1.Name = "lblFracAppKL1"
        Me.lblFracAppKL1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFracAppKL1.Size = New System.Drawing.Size(89, 17)
        Me.lblFracAppKL1.TabIndex = 96
        Me.lblFracAppKL1.Text = "Fracture:"
        '
        'lblFracLenUnits
        '
        Me.lblFracLenUnits.BackColor = System.Drawing.SystemColors.Window
        Me.lblFracLenUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFracLenUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFracLenUnits.Location = New System.Drawing.Point(308, 106)
        Me.lblFracLenUnits.Name = "lblFracLenUnits"
        Me.lblFracLenUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFracLenUnits.Size = New System.Drawing.Size(26, 17)
        Me.lblFracLenUnits.TabIndex = 104
        Me.lblFracLenUnits.Text = "mm"
        '
        'lblFracSFUnits
        '
        Me.lblFracSFUnits.BackColor = System.Drawing.SystemColors.Window
        Me.lblFracSFUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFracSFUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFracSFUnits.Location = New System.Drawing.Point(308, 128)
        Me.lblFracSFUnits.Name = "lblFracSFUnits"
        Me.lblFracSFUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFracSFUnits.Size = New System.Drawing.Size(26, 17)
        Me.lblFracSFUnits.TabIndex = 107
        Me.lblFracSFUnits.Text = "mm"
        '
        'lblFracDepthUnits
        '
        Me.lblFracDepthUnits.BackColor = System.Drawing.SystemColors.Window
        Me.lblFracDepthUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFracDepthUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFracDepthUnits.Location = New System.Drawing.Point(308, 83)
        Me.lblFracDepthUnits.Name = "lblFracDepthUnits"
        Me.lblFracDepthUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFracDepthUnits.Size = New System.Drawing.Size(26, 17)
        Me.lblFracDepthUnits.TabIndex = 101
        Me.lblFracDepthUnits.Text = "mm"
        '
        'lblFracSFRes
        '
        Me.lblFracSFRes.BackColor = System.Drawing.SystemColors.Window
        Me.lblFracSFRes.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFracSFRes.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFracSFRes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFracSFRes.Location = New System.Drawing.Point(248, 128)
        Me.lblFracSFRes.Name = "lblFracSFRes"
        Me.lblFracSFRes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFracSFRes.Size = New System.Drawing.Size(57, 17)
        Me.lblFracSFRes.TabIndex = 106
        Me.lblFracSFRes.Text = "0"
        Me.lblFracSFRes.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFracSF
        '
        Me.lblFracSF.BackColor = System.Drawing.SystemColors.Window
        Me.lblFracSF.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFracSF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFracSF.Location = New System.Drawing.Point(160, 128)
        Me.lblFracSF.Name = "lblFracSF"
        Me.lblFracSF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFracSF.Size = New System.Drawing.Size(89, 17)
        Me.lblFracSF.TabIndex = 105
        Me.lblFracSF.Text = "Safety Factor:"
        '
        'lblFracMtlVal
        '
        Me.lblFracMtlVal.BackColor = System.Drawing.SystemColors.Window
        Me.lblFracMtlVal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFracMtlVal.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFracMtlVal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFracMtlVal.Location = New System.Drawing.Point(248, 60)
        Me.lblFracMtlVal.Name = "lblFracMtlVal"
        Me.lblFracMtlVal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFracMtlVal.Size = New System.Drawing.Size(57, 17)
        Me.lblFracMtlVal.TabIndex = 97
        Me.lblFracMtlVal.Text = "Material Name"
        Me.lblFracMtlVal.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFracMtl
        '
        Me.lblFracMtl.BackColor = System.Drawing.SystemColors.Window
        Me.lblFracMtl.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFracMtl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFracMtl.Location = New System.Drawing.Point(160, 39)
        Me.lblFracMtl.Name = "lblFracMtl"
        Me.lblFracMtl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFracMtl.Size = New System.Drawing.Size(161, 17)
        Me.lblFracMtl.TabIndex = 95
        Me.lblFracMtl.Text = "Selected Material:"
        '
        'lblFracDepthRes
        '
        Me.lblFracDepthRes.BackColor = System.Drawing.SystemColors.Window
        Me.lblFracDepthRes.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFracDepthRes.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFracDepthRes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFracDepthRes.Location = New System.Drawing.Point(248, 83)
        Me.lblFracDepthRes.Name = "lblFracDepthRes"
        Me.lblFracDepthRes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFracDepthRes.Size = New System.Drawing.Size(57, 17)
        Me.lblFracDepthRes.TabIndex = 100
        Me.lblFracDepthRes.Text = "0"
        Me.lblFracDepthRes.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFracLenRes
        '
        Me.lblFracLenRes.BackColor = System.Drawing.SystemColors.Window
        Me.lblFracLenRes.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFracLenRes.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFracLenRes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFracLenRes.Location = New System.Drawing.Point(248, 106)
        Me.lblFracLenRes.Name = "lblFracLenRes"
        Me.lblFracLenRes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFracLenRes.Size = New System.Drawing.Size(57, 17)
        Me.lblFracLenRes.TabIndex = 103
        Me.lblFracLenRes.Text = "0"
        Me.lblFracLenRes.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFracDepth
        '
        Me.lblFracDepth.BackColor = System.Drawing.SystemColors.Window
        Me.lblFracDepth.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFracDepth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFracDepth.Location = New System.Drawing.Point(160, 83)
        Me.lblFracDepth.Name = "lblFracDepth"
        Me.lblFracDepth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFracDepth.Size = New System.Drawing.Size(89, 17)
        Me.lblFracDepth.TabIndex = 99
        Me.lblFracDepth.Text = "Depth (a):"
        '
        'lblFracLen
        '
        Me.lblFracLen.BackColor = System.Drawing.SystemColors.Window
        Me.lblFracLen.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFracLen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFracLen.Location = New System.Drawing.Point(160, 106)
        Me.lblFracLen.Name = "lblFracLen"
        Me.lblFracLen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFracLen.Size = New System.Drawing.Size(89, 17)
        Me.lblFracLen.TabIndex = 102
        Me.lblFracLen.Text = "Length (2c):"
        '
        'lblFracResult
        '
        Me.lblFracResult.BackColor = System.Drawing.SystemColors.Window
        Me.lblFracResult.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFracResult.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFracResult.Location = New System.Drawing.Point(8, 163)
        Me.lblFracResult.Name = "lblFracResult"
        Me.lblFracResult.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFracResult.Size = New System.Drawing.Size(313, 33)
        Me.lblFracResult.TabIndex = 94
        Me.lblFracResult.Text = "RESULT: ACCEPTABLE OR UNSAFE"
        Me.lblFracResult.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chrtFinalFail
        '
        Me.chrtFinalFail.BackColor = System.Drawing.Color.Transparent
        Me.chrtFinalFail.Location = New System.Drawing.Point(360, 25)
        Me.chrtFinalFail.Name = "chrtFinalFail"
        Me.chrtFinalFail.PropBag = resources.GetString("chrtFinalFail.PropBag")
        Me.chrtFinalFail.Size = New System.Drawing.Size(440, 434)
        Me.chrtFinalFail.TabIndex = 44
        '
        'tabReport
        '
        Me.tabReport.BackColor = System.Drawing.Color.White
        Me.tabReport.Controls.Add(Me.rtfSumReport)
        Me.tabReport.Controls.Add(Me.cmdSumHelp)
        Me.tabReport.Controls.Add(Me.cmdSumSave)
        Me.tabReport.Controls.Add(Me.cmdSumClear)
        Me.tabReport.Controls.Add(Me.cmdSumUndo)
        Me.tabReport.Controls.Add(Me.fraSumFrac)
        Me.tabReport.Controls.Add(Me.fraSumFtg)
        Me.tabReport.Controls.Add(Me.fraResLoads)
        Me.tabReport.Controls.Add(Me.cmdSumTitlePage)
        Me.tabReport.Controls.Add(Me.fraSumBatch)
        Me.tabReport.Location = New System.Drawing.Point(4, 22)
        Me.tabReport.Name = "tabReport"
        Me.tabReport.Size = New System.Drawing.Size(815, 531)
        Me.tabReport.TabIndex = 3
        Me.tabReport.Text = "Report - Analysis Summary"
        '
        'rtfSumReport
        '
        Me.rtfSumReport.Location = New System.Drawing.Point(240, 47)
        Me.rtfSumReport.Name = "rtfSumReport"
        Me.rtfSumReport.Size = New System.Drawing.Size(553, 424)
        Me.rtfSumReport.TabIndex = 134
        Me.rtfSumReport.Text = ""
        '
        'cmdSumHelp
        '
        Me.cmdSumHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSumHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSumHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSumHelp.Location = New System.Drawing.Point(705, 492)
        Me.cmdSumHelp.Name = "cmdSumHelp"
        Me.cmdSumHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSumHelp.Size = New System.Drawing.Size(89, 25)
        Me.cmdSumHelp.TabIndex = 133
        Me.cmdSumHelp.Text = "&Help"
        Me.cmdSumHelp.UseVisualStyleBackColor = False
        '
        'cmdSumSave
        '
        Me.cmdSumSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSumSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSumSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSumSave.Location = New System.Drawing.Point(556, 492)
        Me.cmdSumSave.Name = "cmdSumSave"
        Me.cmdSumSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSumSave.Size = New System.Drawing.Size(89, 25)
        Me.cmdSumSave.TabIndex = 132
        Me.cmdSumSave.Text = "Save"
        Me.cmdSumSave.UseVisualStyleBackColor = False
        '
        'cmdSumClear
        '
        Me.cmdSumClear.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSumClear.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSumClear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSumClear.Location = New System.Drawing.Point(401, 492)
        Me.cmdSumClear.Name = "cmdSumClear"
        Me.cmdSumClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSumClear.Size = New System.Drawing.Size(89, 25)
        Me.cmdSumClear.TabIndex = 131
        Me.cmdSumClear.Text = "Clear"
        Me.cmdSumClear.UseVisualStyleBackColor = False
        '
        'cmdSumUndo
        '
        Me.cmdSumUndo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSumUndo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSumUndo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSumUndo.Location = New System.Drawing.Point(249, 492)
        Me.cmdSumUndo.Name = "cmdSumUndo"
        Me.cmdSumUndo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSumUndo.Size = New System.Drawing.Size(89, 25)
        Me.cmdSumUndo.TabIndex = 130
        Me.cmdSumUndo.Text = "&Undo"
        Me.cmdSumUndo.UseVisualStyleBackColor = False
        '
        'fraSumFrac
        '
        Me.fraSumFrac.BackColor = System.Drawing.SystemColors.Window
        Me.fraSumFrac.Controls.Add(Me.cmdSelectFr)
        Me.fraSumFrac.Controls.Add(Me.cmdSumFracChrt)
        Me.fraSumFrac.Controls.Add(Me.cmdSumFrac)
        Me.fraSumFrac.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSumFrac.Location = New System.Drawing.Point(18, 303)
        Me.fraSumFrac.Name = "fraSumFrac"
        Me.fraSumFrac.Padding = New System.Windows.Forms.Padding(0)
        Me.fraSumFrac.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraSumFrac.Size = New System.Drawing.Size(193, 97)
        Me.fraSumFrac.TabIndex = 128
        Me.fraSumFrac.TabStop = False
        Me.fraSumFrac.Text = "Failure Assessment"
        '
        'cmdSelectFr
        '
        Me.cmdSelectFr.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelectFr.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectFr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectFr.Location = New System.Drawing.Point(24, 96)
        Me.cmdSelectFr.Name = "cmdSelectFr"
        Me.cmdSelectFr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectFr.Size = New System.Drawing.Size(145, 25)
        Me.cmdSelectFr.TabIndex = 138
        Me.cmdSelectFr.Text = "Select Fracture Data"
        Me.cmdSelectFr.UseVisualStyleBackColor = False
        Me.cmdSelectFr.Visible = False
        '
        'cmdSumFracChrt
        '
        Me.cmdSumFracChrt.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSumFracChrt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSumFracChrt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSumFracChrt.Location = New System.Drawing.Point(24, 56)
        Me.cmdSumFracChrt.Name = "cmdSumFracChrt"
        Me.cmdSumFracChrt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSumFracChrt.Size = New System.Drawing.Size(145, 25)
        Me.cmdSumFracChrt.TabIndex = 123
        Me.cmdSumFracChrt.Text = "Insert Failure Chart"
        Me.cmdSumFracChrt.UseVisualStyleBackColor = False
        '
        'cmdSumFrac
        '
        Me.cmdSumFrac.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSumFrac.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSumFrac.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSumFrac.Location = New System.Drawing.Point(24, 24)
        Me.cmdSumFrac.Name = "cmdSumFrac"
        Me.cmdSumFrac.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSumFrac.Size = New System.Drawing.Size(145, 25)
        Me.cmdSumFrac.TabIndex = 122
        Me.cmdSumFrac.Text = "Insert Failure Data"
        Me.cmdSumFrac.UseVisualStyleBackColor = False
        '
        'fraSumFtg
        '
        Me.fraSumFtg.BackColor = System.Drawing.SystemColors.Window
        Me.fraSumFtg.Controls.Add(Me.cmdSumFtgChrt)
        Me.fraSumFtg.Controls.Add(Me.cmdFatigueChart)
        Me.fraSumFtg.Controls.Add(Me.cmdSumFtg)
        Me.fraSumFtg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSumFtg.Location = New System.Drawing.Point(18, 199)
        Me.fraSumFtg.Name = "fraSumFtg"
        Me.fraSumFtg.Padding = New System.Windows.Forms.Padding(0)
        Me.fraSumFtg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraSumFtg.Size = New System.Drawing.Size(193, 97)
        Me.fraSumFtg.TabIndex = 127
        Me.fraSumFtg.TabStop = False
        Me.fraSumFtg.Text = "Fatigue Analysis"
        '
        'cmdSumFtgChrt
        '
        Me.cmdSumFtgChrt.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSumFtgChrt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSumFtgChrt.Enabled = False
        Me.cmdSumFtgChrt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSumFtgChrt.Location = New System.Drawing.Point(24, 56)
        Me.cmdSumFtgChrt.Name = "cmdSumFtgChrt"
        Me.cmdSumFtgChrt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSumFtgChrt.Size = New System.Drawing.Size(145, 25)
        Me.cmdSumFtgChrt.TabIndex = 120
        Me.cmdSumFtgChrt.Text = "Insert Fatigue Chart"
        Me.cmdSumFtgChrt.UseVisualStyleBackColor = False
        '
        'cmdFatigueChart
        '
        Me.cmdFatigueChart.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFatigueChart.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFatigueChart.Enabled = False
        Me.cmdFatigueChart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFatigueChart.Location = New System.Drawing.Point(152, 104)
        Me.cmdFatigueChart.Name = "cmdFatigueChart"
        Me.cmdFatigueChart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFatigueChart.Size = New System.Drawing.Size(25, 25)
        Me.cmdFatigueChart.TabIndex = 139
        Me.cmdFatigueChart.Text = "Insert *.cgd chart"
        Me.cmdFatigueChart.UseVisualStyleBackColor = False
        Me.cmdFatigueChart.Visible = False
        '
        'cmdSumFtg
        '
        Me.cmdSumFtg.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSumFtg.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSumFtg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSumFtg.Location = New System.Drawing.Point(24, 24)
        Me.cmdSumFtg.Name = "cmdSumFtg"
        Me.cmdSumFtg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSumFtg.Size = New System.Drawing.Size(145, 25)
        Me.cmdSumFtg.TabIndex = 119
        Me.cmdSumFtg.Text = "Insert Fatigue Data"
        Me.cmdSumFtg.UseVisualStyleBackColor = False
        '
        'fraResLoads
        '
        Me.fraResLoads.BackColor = System.Drawing.SystemColors.Window
        Me.fraResLoads.Controls.Add(Me.cmdSumSpmChrt)
        Me.fraResLoads.Controls.Add(Me.cmdSumSpm)
        Me.fraResLoads.Controls.Add(Me.cmdSelectSpm)
        Me.fraResLoads.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraResLoads.Location = New System.Drawing.Point(18, 95)
        Me.fraResLoads.Name = "fraResLoads"
        Me.fraResLoads.Padding = New System.Windows.Forms.Padding(0)
        Me.fraResLoads.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraResLoads.Size = New System.Drawing.Size(193, 97)
        Me.fraResLoads.TabIndex = 126
        Me.fraResLoads.TabStop = False
        Me.fraResLoads.Text = "Load Characterization"
        '
        'cmdSumSpmChrt
        '
        Me.cmdSumSpmChrt.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSumSpmChrt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSumSpmChrt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSumSpmChrt.Location = New System.Drawing.Point(24, 56)
        Me.cmdSumSpmChrt.Name = "cmdSumSpmChrt"
        Me.cmdSumSpmChrt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSumSpmChrt.Size = New System.Drawing.Size(145, 25)
        Me.cmdSumSpmChrt.TabIndex = 117
        Me.cmdSumSpmChrt.Text = "Insert Histogram"
        Me.cmdSumSpmChrt.UseVisualStyleBackColor = False
        '
        'cmdSumSpm
        '
        Me.cmdSumSpm.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSumSpm.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSumSpm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSumSpm.Location = New System.Drawing.Point(24, 24)
        Me.cmdSumSpm.Name = "cmdSumSpm"
        Me.cmdSumSpm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSumSpm.Size = New System.Drawing.Size(145, 25)
        Me.cmdSumSpm.TabIndex = 116
        Me.cmdSumSpm.Text = "Insert Spectrum Data"
        Me.cmdSumSpm.UseVisualStyleBackColor = False
        '
        'cmdSelectSpm
        '
        Me.cmdSelectSpm.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelectSpm.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectSpm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectSpm.Location = New System.Drawing.Point(24, 96)
        Me.cmdSelectSpm.Name = "cmdSelectSpm"
        Me.cmdSelectSpm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectSpm.Size = New System.Drawing.Size(145, 25)
        Me.cmdSelectSpm.TabIndex = 137
        Me.cmdSelectSpm.Text = "Select Spectrum File"
        Me.cmdSelectSpm.UseVisualStyleBackColor = False
        Me.cmdSelectSpm.Visible = False
        '
        'cmdSumTitlePage
        '
        Me.cmdSumTitlePage.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSumTitlePage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSumTitlePage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSumTitlePage.Location = New System.Drawing.Point(46, 47)
        Me.cmdSumTitlePage.Name = "cmdSumTitlePage"
        Me.cmdSumTitlePage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSumTitlePage.Size = New System.Drawing.Size(137, 25)
        Me.cmdSumTitlePage.TabIndex = 125
        Me.cmdSumTitlePage.Text = "Title page"
        Me.cmdSumTitlePage.UseVisualStyleBackColor = False
        '
        'fraSumBatch
        '
        Me.fraSumBatch.BackColor = System.Drawing.SystemColors.Window
        Me.fraSumBatch.Controls.Add(Me.cmdSumBatch)
        Me.fraSumBatch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSumBatch.Location = New System.Drawing.Point(18, 407)
        Me.fraSumBatch.Name = "fraSumBatch"
        Me.fraSumBatch.Padding = New System.Windows.Forms.Padding(0)
        Me.fraSumBatch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraSumBatch.Size = New System.Drawing.Size(193, 65)
        Me.fraSumBatch.TabIndex = 129
        Me.fraSumBatch.TabStop = False
        Me.fraSumBatch.Text = "Batching"
        '
        'cmdSumBatch
        '
        Me.cmdSumBatch.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSumBatch.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSumBatch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSumBatch.Location = New System.Drawing.Point(24, 24)
        Me.cmdSumBatch.Name = "cmdSumBatch"
        Me.cmdSumBatch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSumBatch.Size = New System.Drawing.Size(145, 25)
        Me.cmdSumBatch.TabIndex = 125
        Me.cmdSumBatch.Text = "Insert Batch Summary"
        Me.cmdSumBatch.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(742, 586)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(89, 42)
        Me.cmdExit.TabIndex = 135
        Me.cmdExit.Text = "E&xit"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdBatchForm
        '
        Me.cmdBatchForm.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBatchForm.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBatchForm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBatchForm.Location = New System.Drawing.Point(556, 586)
        Me.cmdBatchForm.Name = "cmdBatchForm"
        Me.cmdBatchForm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBatchForm.Size = New System.Drawing.Size(89, 42)
        Me.cmdBatchForm.TabIndex = 136
        Me.cmdBatchForm.Text = "&Batch Function"
        Me.cmdBatchForm.UseVisualStyleBackColor = False
        '
        'cmdLogo
        '
        Me.cmdLogo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdLogo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLogo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLogo.Image = CType(resources.GetObject("cmdLogo.Image"), System.Drawing.Image)
        Me.cmdLogo.Location = New System.Drawing.Point(12, 575)
        Me.cmdLogo.Name = "cmdLogo"
        Me.cmdLogo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLogo.Size = New System.Drawing.Size(278, 57)
        Me.cmdLogo.TabIndex = 134
        Me.cmdLogo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdLogo.UseVisualStyleBackColor = False
        '
        'cmdProbabalistic
        '
        Me.cmdProbabalistic.Location = New System.Drawing.Point(650, 586)
        Me.cmdProbabalistic.Name = "cmdProbabalistic"
        Me.cmdProbabalistic.Size = New System.Drawing.Size(89, 42)
        Me.cmdProbabalistic.TabIndex = 137
        Me.cmdProbabalistic.Text = "Probabilistic Analysis"
        Me.cmdProbabalistic.UseVisualStyleBackColor = False
        '
        'cmdABSInfo
        '
        Me.cmdABSInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdABSInfo.Image = CType(resources.GetObject("cmdABSInfo.Image"), System.Drawing.Image)
        Me.cmdABSInfo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdABSInfo.Location = New System.Drawing.Point(296, 575)
        Me.cmdABSInfo.Name = "cmdABSInfo"
        Me.cmdABSInfo.Size = New System.Drawing.Size(254, 57)
        Me.cmdABSInfo.TabIndex = 138
        Me.cmdABSInfo.Text = "Kestrel        "
        Me.cmdABSInfo.UseVisualStyleBackColor = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(847, 641)
        Me.Controls.Add(Me.cmdABSInfo)
        Me.Controls.Add(Me.cmdProbabalistic)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdBatchForm)
        Me.Controls.Add(Me.cmdLogo)
        Me.Controls.Add(Me.tabFlawCheck)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FlawCheck"
        Me.tabFlawCheck.ResumeLayout(False)
        Me.tabRainFlow.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.fraRainChart.ResumeLayout(False)
        Me.fraRainChart.PerformLayout()
        Me.fraLdData.ResumeLayout(False)
        Me.fraLdData.PerformLayout()
        CType(Me.chrtRainTab, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chrtRainflow3D, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFatigue.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.chrtFtgTab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.tabFracture.ResumeLayout(False)
        CType(Me.picDelrBmp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraFracInputs.ResumeLayout(False)
        Me.fraFracResults.ResumeLayout(False)
        CType(Me.chrtFinalFail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabReport.ResumeLayout(False)
        Me.fraSumFrac.ResumeLayout(False)
        Me.fraSumFtg.ResumeLayout(False)
        Me.fraResLoads.ResumeLayout(False)
        Me.fraSumBatch.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

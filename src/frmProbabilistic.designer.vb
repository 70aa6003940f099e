Partial Class frmProbabilistic
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabProbability = New System.Windows.Forms.TabControl
        Me.tabProblemDef = New System.Windows.Forms.TabPage
        Me.cmdBrowseProbFiles = New System.Windows.Forms.Button
        Me.txtFilePath = New System.Windows.Forms.TextBox
        Me.txtAnalysisName = New System.Windows.Forms.TextBox
        Me.lblFilePath = New System.Windows.Forms.Label
        Me.lblAnalysisName = New System.Windows.Forms.Label
        Me.picFlaw = New System.Windows.Forms.PictureBox
        Me.fraAnalysisType = New System.Windows.Forms.GroupBox
        Me.radFtgFrac = New System.Windows.Forms.RadioButton
        Me.radFrac = New System.Windows.Forms.RadioButton
        Me.radFtg = New System.Windows.Forms.RadioButton
        Me.fraPltPipeGeo = New System.Windows.Forms.GroupBox
        Me.txtTWPartial = New System.Windows.Forms.TextBox
        Me.lblTWPartialUnits = New System.Windows.Forms.Label
        Me.lblPlateW_CylLenUnits = New System.Windows.Forms.Label
        Me.lblPipeDUnits = New System.Windows.Forms.Label
        Me.lblWallThicktUnits = New System.Windows.Forms.Label
        Me.lblTWPartial = New System.Windows.Forms.Label
        Me.lblPlateW_CylLen = New System.Windows.Forms.Label
        Me.lblPipeD = New System.Windows.Forms.Label
        Me.lblWallThickt = New System.Windows.Forms.Label
        Me.chkPartPenetrate = New System.Windows.Forms.CheckBox
        Me.txtPlateW_CylLen = New System.Windows.Forms.TextBox
        Me.txtWallThickt = New System.Windows.Forms.TextBox
        Me.txtPipeD = New System.Windows.Forms.TextBox
        Me.fraFlawDef = New System.Windows.Forms.GroupBox
        Me.cboFracBendRest = New System.Windows.Forms.ComboBox
        Me.cboSection = New System.Windows.Forms.ComboBox
        Me.cboFracWeldOrient = New System.Windows.Forms.ComboBox
        Me.cboOrient = New System.Windows.Forms.ComboBox
        Me.cboFlawType = New System.Windows.Forms.ComboBox
        Me.cboLocation = New System.Windows.Forms.ComboBox
        Me.cboUnits = New System.Windows.Forms.ComboBox
        Me.tabGeometry = New System.Windows.Forms.TabPage
        Me.fraWeldW = New System.Windows.Forms.GroupBox
        Me.chkPlotWeldW = New System.Windows.Forms.CheckBox
        Me.cboType_WeldW = New System.Windows.Forms.ComboBox
        Me.lblUnitsMean_L = New System.Windows.Forms.Label
        Me.lblUnitsStdDev_L = New System.Windows.Forms.Label
        Me.lblUnitsWeldW_L = New System.Windows.Forms.Label
        Me.lblMean_WeldW = New System.Windows.Forms.Label
        Me.lblStdDev_WeldW = New System.Windows.Forms.Label
        Me.lblWeldW_L = New System.Windows.Forms.Label
        Me.txtMean_WeldW = New System.Windows.Forms.TextBox
        Me.txtStdDev_WeldW = New System.Windows.Forms.TextBox
        Me.txtWeldW_L = New System.Windows.Forms.TextBox
        Me.fraParam_WeldW = New System.Windows.Forms.GroupBox
        Me.radProb_WeldW = New System.Windows.Forms.RadioButton
        Me.radDeter_WeldW = New System.Windows.Forms.RadioButton
        Me.fraSCFs = New System.Windows.Forms.GroupBox
        Me.fraKM = New System.Windows.Forms.GroupBox
        Me.chkPlot_km = New System.Windows.Forms.CheckBox
        Me.fraParam_km = New System.Windows.Forms.GroupBox
        Me.radProb_km = New System.Windows.Forms.RadioButton
        Me.radDeter_km = New System.Windows.Forms.RadioButton
        Me.lblMean_km = New System.Windows.Forms.Label
        Me.lblStdDev_km = New System.Windows.Forms.Label
        Me.cboType_km = New System.Windows.Forms.ComboBox
        Me.txtMean_km = New System.Windows.Forms.TextBox
        Me.txtStdDev_km = New System.Windows.Forms.TextBox
        Me.txt_km = New System.Windows.Forms.TextBox
        Me.lbl_km = New System.Windows.Forms.Label
        Me.fraKTM = New System.Windows.Forms.GroupBox
        Me.chkPlot_ktb = New System.Windows.Forms.CheckBox
        Me.chkPlot_ktm = New System.Windows.Forms.CheckBox
        Me.lblStdDev_ktb = New System.Windows.Forms.Label
        Me.txtStdDev_ktb = New System.Windows.Forms.TextBox
        Me.lblMean_ktb = New System.Windows.Forms.Label
        Me.txtMean_ktb = New System.Windows.Forms.TextBox
        Me.cboType_ktb = New System.Windows.Forms.ComboBox
        Me.fraParam_ktb = New System.Windows.Forms.GroupBox
        Me.radProb_ktb = New System.Windows.Forms.RadioButton
        Me.radDeter_ktb = New System.Windows.Forms.RadioButton
        Me.fraParam_ktm = New System.Windows.Forms.GroupBox
        Me.radProb_ktm = New System.Windows.Forms.RadioButton
        Me.radDeter_ktm = New System.Windows.Forms.RadioButton
        Me.lblMean_ktm = New System.Windows.Forms.Label
        Me.lblStdDev_ktm = New System.Windows.Forms.Label
        Me.cboType_ktm = New System.Windows.Forms.ComboBox
        Me.txtMean_ktm = New System.Windows.Forms.TextBox
        Me.txtStdDev_ktm = New System.Windows.Forms.TextBox
        Me.lbl_ktm = New System.Windows.Forms.Label
        Me.txt_ktm = New System.Windows.Forms.TextBox
        Me.txt_ktb = New System.Windows.Forms.TextBox
        Me.lbl_ktb = New System.Windows.Forms.Label
        Me.fraEmbed = New System.Windows.Forms.GroupBox
        Me.chkPlotEmbed = New System.Windows.Forms.CheckBox
        Me.cboType_Embed = New System.Windows.Forms.ComboBox
        Me.lblUnitsMean_p = New System.Windows.Forms.Label
        Me.lblUnitsStdDev_p = New System.Windows.Forms.Label
        Me.lblUnitsEmbed_p = New System.Windows.Forms.Label
        Me.lblMean_Embed = New System.Windows.Forms.Label
        Me.lblStdDev_Embed = New System.Windows.Forms.Label
        Me.lblEmbed_p = New System.Windows.Forms.Label
        Me.txtMean_Embed = New System.Windows.Forms.TextBox
        Me.txtStdDev_Embed = New System.Windows.Forms.TextBox
        Me.txtEmbed_p = New System.Windows.Forms.TextBox
        Me.fraParam_Embed = New System.Windows.Forms.GroupBox
        Me.radProb_Embed = New System.Windows.Forms.RadioButton
        Me.radDeter_Embed = New System.Windows.Forms.RadioButton
        Me.fraLength_c = New System.Windows.Forms.GroupBox
        Me.chkPlot_c = New System.Windows.Forms.CheckBox
        Me.cboType_c = New System.Windows.Forms.ComboBox
        Me.lblMean_c = New System.Windows.Forms.Label
        Me.lblStdDev_c = New System.Windows.Forms.Label
        Me.lblLength_c = New System.Windows.Forms.Label
        Me.txtMean_c = New System.Windows.Forms.TextBox
        Me.txtStdDev_c = New System.Windows.Forms.TextBox
        Me.txtLength_c = New System.Windows.Forms.TextBox
        Me.fraParam_c = New System.Windows.Forms.GroupBox
        Me.radProb_c = New System.Windows.Forms.RadioButton
        Me.radDeter_c = New System.Windows.Forms.RadioButton
        Me.fraDepth_a = New System.Windows.Forms.GroupBox
        Me.chkPlot_a = New System.Windows.Forms.CheckBox
        Me.lblUnitsMean_a = New System.Windows.Forms.Label
        Me.lblUnitsStdDev_a = New System.Windows.Forms.Label
        Me.lblUnitsDepth_a = New System.Windows.Forms.Label
        Me.lblMean_a = New System.Windows.Forms.Label
        Me.lblStdDev_a = New System.Windows.Forms.Label
        Me.lblDepth_a = New System.Windows.Forms.Label
        Me.txtMean_a = New System.Windows.Forms.TextBox
        Me.txtStdDev_a = New System.Windows.Forms.TextBox
        Me.txtDepth_a = New System.Windows.Forms.TextBox
        Me.fraParam_a = New System.Windows.Forms.GroupBox
        Me.radProb_a = New System.Windows.Forms.RadioButton
        Me.radDeter_a = New System.Windows.Forms.RadioButton
        Me.cboType_a = New System.Windows.Forms.ComboBox
        Me.tabLoading = New System.Windows.Forms.TabPage
        Me.fraMaxLds = New System.Windows.Forms.GroupBox
        Me.chkPlotSecBend = New System.Windows.Forms.CheckBox
        Me.lblUnitsSecBend = New System.Windows.Forms.Label
        Me.lblUnitsStdDevSecBend = New System.Windows.Forms.Label
        Me.lblUnitsMeanSecBend = New System.Windows.Forms.Label
        Me.lblSecBend = New System.Windows.Forms.Label
        Me.txtSecBend = New System.Windows.Forms.TextBox
        Me.lblStdDevSecBend = New System.Windows.Forms.Label
        Me.txtStdDevSecBend = New System.Windows.Forms.TextBox
        Me.lblMeanSecBend = New System.Windows.Forms.Label
        Me.txtMeanSecBend = New System.Windows.Forms.TextBox
        Me.cboTypeSecBend = New System.Windows.Forms.ComboBox
        Me.fraParamSecBend = New System.Windows.Forms.GroupBox
        Me.radProb_SecBend = New System.Windows.Forms.RadioButton
        Me.radDeter_SecBend = New System.Windows.Forms.RadioButton
        Me.chkPlotPriBend = New System.Windows.Forms.CheckBox
        Me.lblUnitsStdDevPriBend = New System.Windows.Forms.Label
        Me.lblUnitsMean_PriBend = New System.Windows.Forms.Label
        Me.lblUnitsPriBend = New System.Windows.Forms.Label
        Me.lblPriBend = New System.Windows.Forms.Label
        Me.txtPriBend = New System.Windows.Forms.TextBox
        Me.fraParmPriBend = New System.Windows.Forms.GroupBox
        Me.radProb_PriBend = New System.Windows.Forms.RadioButton
        Me.radDeter_PriBend = New System.Windows.Forms.RadioButton
        Me.lblMean_PriBend = New System.Windows.Forms.Label
        Me.lblStdDevPriBend = New System.Windows.Forms.Label
        Me.cboTypePriBend = New System.Windows.Forms.ComboBox
        Me.txtMean_PriBend = New System.Windows.Forms.TextBox
        Me.txtStdDevPriBend = New System.Windows.Forms.TextBox
        Me.chkPlotSecMem = New System.Windows.Forms.CheckBox
        Me.chkPlotPriMem = New System.Windows.Forms.CheckBox
        Me.lblUnitsSecMem = New System.Windows.Forms.Label
        Me.lblUnitsStdDevPriMem = New System.Windows.Forms.Label
        Me.lblUnitsMeanPriMem = New System.Windows.Forms.Label
        Me.lblUnitsStdDevSecMem = New System.Windows.Forms.Label
        Me.lblUnitsMeanSecMem = New System.Windows.Forms.Label
        Me.lblUnitsPriMem = New System.Windows.Forms.Label
        Me.lblSecMem = New System.Windows.Forms.Label
        Me.txtSecMem = New System.Windows.Forms.TextBox
        Me.lblPriMem = New System.Windows.Forms.Label
        Me.lblStdDevSecMem = New System.Windows.Forms.Label
        Me.txtPriMem = New System.Windows.Forms.TextBox
        Me.txtStdDevSecMem = New System.Windows.Forms.TextBox
        Me.lblMeanSecMem = New System.Windows.Forms.Label
        Me.txtMeanSecMem = New System.Windows.Forms.TextBox
        Me.cboTypeSecMem = New System.Windows.Forms.ComboBox
        Me.fraParamSecMem = New System.Windows.Forms.GroupBox
        Me.radProb_SecMem = New System.Windows.Forms.RadioButton
        Me.radDeter_SecMem = New System.Windows.Forms.RadioButton
        Me.fraParmPriMem = New System.Windows.Forms.GroupBox
        Me.radProb_PriMem = New System.Windows.Forms.RadioButton
        Me.radDeter_PriMem = New System.Windows.Forms.RadioButton
        Me.lblMean_PriMem = New System.Windows.Forms.Label
        Me.lblStdDevPriMem = New System.Windows.Forms.Label
        Me.cboTypePriMem = New System.Windows.Forms.ComboBox
        Me.txtMean_PriMem = New System.Windows.Forms.TextBox
        Me.txtStdDevPriMem = New System.Windows.Forms.TextBox
        Me.fraCycLds = New System.Windows.Forms.GroupBox
        Me.fraTransferFunc = New System.Windows.Forms.GroupBox
        Me.chkPlot_Bending = New System.Windows.Forms.CheckBox
        Me.chkPlotMembrane = New System.Windows.Forms.CheckBox
        Me.lblUnitsBending = New System.Windows.Forms.Label
        Me.lblUnitsStdDevBending = New System.Windows.Forms.Label
        Me.lblUnitsMeanBending = New System.Windows.Forms.Label
        Me.lblUnitsStdDevMembrane = New System.Windows.Forms.Label
        Me.lblUnitsMeanMembrane = New System.Windows.Forms.Label
        Me.lblUnitsMembrane = New System.Windows.Forms.Label
        Me.lblBending = New System.Windows.Forms.Label
        Me.txtBending = New System.Windows.Forms.TextBox
        Me.lblMembrane = New System.Windows.Forms.Label
        Me.lblStdDev_Bending = New System.Windows.Forms.Label
        Me.txtMembrane = New System.Windows.Forms.TextBox
        Me.txtStdDev_Bending = New System.Windows.Forms.TextBox
        Me.lblMean_Bending = New System.Windows.Forms.Label
        Me.txtMean_Bending = New System.Windows.Forms.TextBox
        Me.cboType_Bending = New System.Windows.Forms.ComboBox
        Me.fraParam_Bending = New System.Windows.Forms.GroupBox
        Me.radProb_Bending = New System.Windows.Forms.RadioButton
        Me.radDeter_Bending = New System.Windows.Forms.RadioButton
        Me.fraParam_Membrane = New System.Windows.Forms.GroupBox
        Me.radProb_Membrane = New System.Windows.Forms.RadioButton
        Me.radDeter_Membrane = New System.Windows.Forms.RadioButton
        Me.lblMean_Membrane = New System.Windows.Forms.Label
        Me.lblStdDev_Membrane = New System.Windows.Forms.Label
        Me.cboType_Membrane = New System.Windows.Forms.ComboBox
        Me.txtMean_Membrane = New System.Windows.Forms.TextBox
        Me.txtStdDev_Membrane = New System.Windows.Forms.TextBox
        Me.lblSpmFile = New System.Windows.Forms.Label
        Me.chkPlotSpm = New System.Windows.Forms.CheckBox
        Me.cmdSpmBrowse = New System.Windows.Forms.Button
        Me.fraSpm = New System.Windows.Forms.GroupBox
        Me.radSpmWeibull = New System.Windows.Forms.RadioButton
        Me.radSpmFile = New System.Windows.Forms.RadioButton
        Me.lblSpmBins = New System.Windows.Forms.Label
        Me.lblSpmScale = New System.Windows.Forms.Label
        Me.txtSpmBins = New System.Windows.Forms.TextBox
        Me.txtSpmScale = New System.Windows.Forms.TextBox
        Me.txtSpmShape = New System.Windows.Forms.TextBox
        Me.lblSpmShape = New System.Windows.Forms.Label
        Me.txtSpmFile = New System.Windows.Forms.TextBox
        Me.tabMtlProperties = New System.Windows.Forms.TabPage
        Me.fraPDMtl = New System.Windows.Forms.GroupBox
        Me.txtPoisson = New System.Windows.Forms.TextBox
        Me.txtYoungMod = New System.Windows.Forms.TextBox
        Me.lblPoisson = New System.Windows.Forms.Label
        Me.lblYoungMod = New System.Windows.Forms.Label
        Me.lblUnitsYoungMod = New System.Windows.Forms.Label
        Me.fraWeldMetal = New System.Windows.Forms.GroupBox
        Me.txtMatNameWM = New System.Windows.Forms.TextBox
        Me.lblMatNameWM = New System.Windows.Forms.Label
        Me.fraCTODWM = New System.Windows.Forms.GroupBox
        Me.lblUnitsMean_CTODWM = New System.Windows.Forms.Label
        Me.chkPlot_CTODWM = New System.Windows.Forms.CheckBox
        Me.lblUnitsStdDev_CTODWM = New System.Windows.Forms.Label
        Me.lblMean_CTODWM = New System.Windows.Forms.Label
        Me.lblStdDev_CTODWM = New System.Windows.Forms.Label
        Me.lblCTODWM = New System.Windows.Forms.Label
        Me.txtMean_CTODWM = New System.Windows.Forms.TextBox
        Me.txtStdDev_CTODWM = New System.Windows.Forms.TextBox
        Me.txtCTODWM = New System.Windows.Forms.TextBox
        Me.fraTypeCTODWM = New System.Windows.Forms.GroupBox
        Me.radProb_CTODWM = New System.Windows.Forms.RadioButton
        Me.radDeter_CTODWM = New System.Windows.Forms.RadioButton
        Me.cboType_CTODWM = New System.Windows.Forms.ComboBox
        Me.lblUnitsCTODWM = New System.Windows.Forms.Label
        Me.fraUTSWM = New System.Windows.Forms.GroupBox
        Me.lblUTSWM = New System.Windows.Forms.Label
        Me.chkPlot_UTSWM = New System.Windows.Forms.CheckBox
        Me.cboType_UTSWM = New System.Windows.Forms.ComboBox
        Me.lblMean_UTSWM = New System.Windows.Forms.Label
        Me.lblStdDev_UTSWM = New System.Windows.Forms.Label
        Me.txtMean_UTSWM = New System.Windows.Forms.TextBox
        Me.txtStdDev_UTSWM = New System.Windows.Forms.TextBox
        Me.txtUTSWM = New System.Windows.Forms.TextBox
        Me.fraParam_UTSWM = New System.Windows.Forms.GroupBox
        Me.radProb_UTSWM = New System.Windows.Forms.RadioButton
        Me.radDeter_UTSWM = New System.Windows.Forms.RadioButton
        Me.fraYSWM = New System.Windows.Forms.GroupBox
        Me.chkPlot_YSWM = New System.Windows.Forms.CheckBox
        Me.cboType_YSWM = New System.Windows.Forms.ComboBox
        Me.lblUnitsMean_YSWM = New System.Windows.Forms.Label
        Me.lblUnitsStdDev_YSWM = New System.Windows.Forms.Label
        Me.lblUnitsYSWM = New System.Windows.Forms.Label
        Me.lblMean_YSWM = New System.Windows.Forms.Label
        Me.lblStdDev_YSWM = New System.Windows.Forms.Label
        Me.txtMean_YSWM = New System.Windows.Forms.TextBox
        Me.txtStdDev_YSWM = New System.Windows.Forms.TextBox
        Me.txtYSWM = New System.Windows.Forms.TextBox
        Me.fraParam_YSWM = New System.Windows.Forms.GroupBox
        Me.radProb_YSWM = New System.Windows.Forms.RadioButton
        Me.radDeter_YSWM = New System.Windows.Forms.RadioButton
        Me.lblYSWM = New System.Windows.Forms.Label
        Me.fraBaseMetal = New System.Windows.Forms.GroupBox
        Me.txtMatName = New System.Windows.Forms.TextBox
        Me.lblMatName = New System.Windows.Forms.Label
        Me.fraCTOD = New System.Windows.Forms.GroupBox
        Me.chkPlot_CTOD = New System.Windows.Forms.CheckBox
        Me.lblUnitsMean_CTOD = New System.Windows.Forms.Label
        Me.lblUnitsStdDev_CTOD = New System.Windows.Forms.Label
        Me.lblUnitsCTOD = New System.Windows.Forms.Label
        Me.lblMean_CTOD = New System.Windows.Forms.Label
        Me.lblStdDev_CTOD = New System.Windows.Forms.Label
        Me.lblCTOD = New System.Windows.Forms.Label
        Me.txtMean_CTOD = New System.Windows.Forms.TextBox
        Me.txtStdDev_CTOD = New System.Windows.Forms.TextBox
        Me.txtCTOD = New System.Windows.Forms.TextBox
        Me.fraTypeCTOD = New System.Windows.Forms.GroupBox
        Me.radProb_CTOD = New System.Windows.Forms.RadioButton
        Me.radDeter_CTOD = New System.Windows.Forms.RadioButton
        Me.cboType_CTOD = New System.Windows.Forms.ComboBox
        Me.fraUTS = New System.Windows.Forms.GroupBox
        Me.lblUTS = New System.Windows.Forms.Label
        Me.chkPlot_UTS = New System.Windows.Forms.CheckBox
        Me.cboType_UTS = New System.Windows.Forms.ComboBox
        Me.lblMean_UTS = New System.Windows.Forms.Label
        Me.lblStdDev_UTS = New System.Windows.Forms.Label
        Me.txtMean_UTS = New System.Windows.Forms.TextBox
        Me.txtStdDev_UTS = New System.Windows.Forms.TextBox
        Me.txtUTS = New System.Windows.Forms.TextBox
        Me.fraParam_UTS = New System.Windows.Forms.GroupBox
        Me.radProb_UTS = New System.Windows.Forms.RadioButton
        Me.radDeter_UTS = New System.Windows.Forms.RadioButton
        Me.fraYS = New System.Windows.Forms.GroupBox
        Me.chkPlot_YS = New System.Windows.Forms.CheckBox
        Me.cboType_YS = New System.Windows.Forms.ComboBox
        Me.lblUnitsMean_YS = New System.Windows.Forms.Label
        Me.lblUnitsStdDev_YS = New System.Windows.Forms.Label
        Me.lblUnitsYS = New System.Windows.Forms.Label
        Me.lblMean_YS = New System.Windows.Forms.Label
        Me.lblStdDev_YS = New System.Windows.Forms.Label
        Me.txtMean_YS = New System.Windows.Forms.TextBox
        Me.txtStdDev_YS = New System.Windows.Forms.TextBox
        Me.txtYS = New System.Windows.Forms.TextBox
        Me.fraParam_YS = New System.Windows.Forms.GroupBox
        Me.radProb_YS = New System.Windows.Forms.RadioButton
        Me.radDeter_YS = New System.Windows.Forms.RadioButton
        Me.lblYS = New System.Windows.Forms.Label
        Me.fraMtlFtg = New System.Windows.Forms.GroupBox
        Me.chkPlot_Mtlm = New System.Windows.Forms.CheckBox
        Me.lblStdDev_Mtlm = New System.Windows.Forms.Label
        Me.txtStdDev_Mtlm = New System.Windows.Forms.TextBox
        Me.lblMean_Mtlm = New System.Windows.Forms.Label
        Me.txtMean_Mtlm = New System.Windows.Forms.TextBox
        Me.cboType_Mtlm = New System.Windows.Forms.ComboBox
        Me.fraType_Mtlm = New System.Windows.Forms.GroupBox
        Me.radProb_Mtlm = New System.Windows.Forms.RadioButton
        Me.radDeter_Mtlm = New System.Windows.Forms.RadioButton
        Me.txtMtlm = New System.Windows.Forms.TextBox
        Me.lblMtlm = New System.Windows.Forms.Label
        Me.chkPlot_MtlC = New System.Windows.Forms.CheckBox
        Me.fraType_C = New System.Windows.Forms.GroupBox
        Me.radProb_MtlC = New System.Windows.Forms.RadioButton
        Me.radDeter_MtlC = New System.Windows.Forms.RadioButton
        Me.lblMean_Mtlc = New System.Windows.Forms.Label
        Me.lblStdDev_MtlC = New System.Windows.Forms.Label
        Me.cboType_MtlC = New System.Windows.Forms.ComboBox
        Me.txtMean_Mtlc = New System.Windows.Forms.TextBox
        Me.txtStdDev_MtlC = New System.Windows.Forms.TextBox
        Me.lblMtl_C = New System.Windows.Forms.Label
        Me.txtMtl_C = New System.Windows.Forms.TextBox
        Me.tabTolerancesq = New System.Windows.Forms.TabPage
        Me.txtDesignLife = New System.Windows.Forms.TextBox
        Me.txtTargetFailProb = New System.Windows.Forms.TextBox
        Me.lblDesignLife = New System.Windows.Forms.Label
        Me.txtConvergeTol = New System.Windows.Forms.TextBox
        Me.lblUnitsDesignLife = New System.Windows.Forms.Label
        Me.lblTargetFailProb = New System.Windows.Forms.Label
        Me.fraCrackGrowthLmts = New System.Windows.Forms.GroupBox
        Me.txtEndTimeLmt = New System.Windows.Forms.TextBox
        Me.txtCrackSizeLmt = New System.Windows.Forms.TextBox
        Me.lblEndTimeLmt = New System.Windows.Forms.Label
        Me.lblUnitsEndTimeLmt = New System.Windows.Forms.Label
        Me.lblUntisCrackSizeLmt = New System.Windows.Forms.Label
        Me.lblCrackSizeLmt = New System.Windows.Forms.Label
        Me.lblConvergeTol = New System.Windows.Forms.Label
        Me.txtSIFThresh = New System.Windows.Forms.TextBox
        Me.lblSIFThresh = New System.Windows.Forms.Label
        Me.lblUnitsSIFThresh = New System.Windows.Forms.Label
        Me.tabRun = New System.Windows.Forms.TabPage
        Me.lblRunXofY = New System.Windows.Forms.Label
        Me.cmdStop = New System.Windows.Forms.Button
        Me.lblFileXofY = New System.Windows.Forms.Label
        Me.pbRunProgress = New System.Windows.Forms.ProgressBar
        Me.cmdRunProgress = New System.Windows.Forms.Button
        Me.tabResults = New System.Windows.Forms.TabPage
        Me.cmdReadResFile = New System.Windows.Forms.Button
        Me.lblNumSims = New System.Windows.Forms.Label
        Me.lblResCOV = New System.Windows.Forms.Label
        Me.fraChartRads = New System.Windows.Forms.GroupBox
        Me.radProbOccur = New System.Windows.Forms.RadioButton
        Me.radChartLen = New System.Windows.Forms.RadioButton
        Me.radChartDepth = New System.Windows.Forms.RadioButton
        Me.radChartTime = New System.Windows.Forms.RadioButton
        Me.txtNumSimsRun = New System.Windows.Forms.TextBox
        Me.lbl95ConInt = New System.Windows.Forms.Label
        Me.txtResCOV = New System.Windows.Forms.TextBox
        Me.txt95ConInt = New System.Windows.Forms.TextBox
        Me.lblProbOfFail = New System.Windows.Forms.Label
        Me.txtProbOfFail = New System.Windows.Forms.TextBox
        Me.chrtProbFinal = New C1.Win.C1Chart.C1Chart
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdSaveProbInputs = New System.Windows.Forms.Button
        Me.cmdReadProbInputs = New System.Windows.Forms.Button
        Me.tabProbability.SuspendLayout()
        Me.tabProblemDef.SuspendLayout()
        CType(Me.picFlaw, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraAnalysisType.SuspendLayout()
        Me.fraPltPipeGeo.SuspendLayout()
        Me.fraFlawDef.SuspendLayout()
        Me.tabGeometry.SuspendLayout()
        Me.fraWeldW.SuspendLayout()
        Me.fraParam_WeldW.SuspendLayout()
        Me.fraSCFs.SuspendLayout()
        Me.fraKM.SuspendLayout()
        Me.fraParam_km.SuspendLayout()
        Me.fraKTM.SuspendLayout()
        Me.fraParam_ktb.SuspendLayout()
        Me.fraParam_ktm.SuspendLayout()
        Me.fraEmbed.SuspendLayout()
        Me.fraParam_Embed.SuspendLayout()
        Me.fraLength_c.SuspendLayout()
        Me.fraParam_c.SuspendLayout()
        Me.fraDepth_a.SuspendLayout()
        Me.fraParam_a.SuspendLayout()
        Me.tabLoading.SuspendLayout()
        Me.fraMaxLds.SuspendLayout()
        Me.fraParamSecBend.SuspendLayout()
        Me.fraParmPriBend.SuspendLayout()
        Me.fraParamSecMem.SuspendLayout()
        Me.fraParmPriMem.SuspendLayout()
        Me.fraCycLds.SuspendLayout()
        Me.fraTransferFunc.SuspendLayout()
        Me.fraParam_Bending.SuspendLayout()
        Me.fraParam_Membrane.SuspendLayout()
        Me.fraSpm.SuspendLayout()
        Me.tabMtlProperties.SuspendLayout()
        Me.fraPDMtl.SuspendLayout()
        Me.fraWeldMetal.SuspendLayout()
        Me.fraCTODWM.SuspendLayout()
        Me.fraTypeCTODWM.SuspendLayout()
        Me.fraUTSWM.SuspendLayout()
        Me.fraParam_UTSWM.SuspendLayout()
        Me.fraYSWM.SuspendLayout()
        Me.fraParam_YSWM.SuspendLayout()
        Me.fraBaseMetal.SuspendLayout()
        Me.fraCTOD.SuspendLayout()
        Me.fraTypeCTOD.SuspendLayout()
        Me.fraUTS.SuspendLayout()
        Me.fraParam_UTS.SuspendLayout()
        Me.fraYS.SuspendLayout()
        Me.fraParam_YS.SuspendLayout()
        Me.fraMtlFtg.SuspendLayout()
        Me.fraType_Mtlm.SuspendLayout()
        Me.fraType_C.SuspendLayout()
        Me.tabTolerancesq.SuspendLayout()
        Me.fraCrackGrowthLmts.SuspendLayout()
        Me.tabRun.SuspendLayout()
        Me.tabResults.SuspendLayout()
        Me.fraChartRads.SuspendLayout()
        CType(Me.chrtProbFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'tabProbability
        Me.tabProbability.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabProbability.Controls.Add(Me.tabProblemDef)
        Me.tabProbability.Controls.Add(Me.tabGeometry)
        Me.tabProbability.Controls.Add(Me.tabLoading)
        Me.tabProbability.Controls.Add(Me.tabMtlProperties)
        Me.tabProbability.Controls.Add(Me.tabTolerancesq)
        Me.tabProbability.Controls.Add(Me.tabRun)
        Me.tabProbability.Controls.Add(Me.tabResults)
        Me.tabProbability.Location = New System.Drawing.Point(12, 12)
        Me.tabProbability.Name = "tabProbability"
        Me.tabProbability.SelectedIndex = 0
        Me.tabProbability.Size = New System.Drawing.Size(893, 572)
        Me.tabProbability.TabIndex = 0
        'tabProblemDef
        Me.tabProblemDef.BackColor = System.Drawing.Color.White
        Me.tabProblemDef.Controls.Add(Me.cmdBrowseProbFiles)
        Me.tabProblemDef.Controls.Add(Me.txtFilePath)
        Me.tabProblemDef.Controls.Add(Me.txtAnalysisName)
        Me.tabProblemDef.Controls.Add(Me.lblFilePath)
        Me.tabProblemDef.Controls.Add(Me.lblAnalysisName)
        Me.tabProblemDef.Controls.Add(Me.picFlaw)
        Me.tabProblemDef.Controls.Add(Me.fraAnalysisType)
        Me.tabProblemDef.Controls.Add(Me.fraPltPipeGeo)
        Me.tabProblemDef.Controls.Add(Me.fraFlawDef)
        Me.tabProblemDef.Location = New System.Drawing.Point(4, 22)
        Me.tabProblemDef.Name = "tabProblemDef"
        Me.tabProblemDef.Padding = New System.Windows.Forms.Padding(3)
        Me.tabProblemDef.Size = New System.Drawing.Size(885, 546)
        Me.tabProblemDef.TabIndex = 0
        Me.tabProblemDef.Text = "Problem Definition"
        'cmdBrowseProbFiles
        Me.cmdBrowseProbFiles.Location = New System.Drawing.Point(186, 89)
        Me.cmdBrowseProbFiles.Name = "cmdBrowseProbFiles"
        Me.cmdBrowseProbFiles.Size = New System.Drawing.Size(79, 20)
        Me.cmdBrowseProbFiles.TabIndex = 5
        Me.cmdBrowseProbFiles.Text = "Browse..."
        Me.cmdBrowseProbFiles.UseVisualStyleBackColor = True
        'txtFilePath
        Me.txtFilePath.Location = New System.Drawing.Point(18, 89)
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.Size = New System.Drawing.Size(162, 20)
        Me.txtFilePath.TabIndex = 1
        'txtAnalysisName
        Me.txtAnalysisName.Location = New System.Drawing.Point(18, 34)
        Me.txtAnalysisName.Name = "txtAnalysisName"
        Me.txtAnalysisName.Size = New System.Drawing.Size(162, 20)
        Me.txtAnalysisName.TabIndex = 1
        Me.txtAnalysisName.Text = "Test 1"
        'lblFilePath
        Me.lblFilePath.AutoSize = True
        Me.lblFilePath.Location = New System.Drawing.Point(18, 70)
        Me.lblFilePath.Name = "lblFilePath"
        Me.lblFilePath.Size = New System.Drawing.Size(51, 13)
        Me.lblFilePath.TabIndex = 0
        Me.lblFilePath.Text = "File Path:"
        'lblAnalysisName
        Me.lblAnalysisName.AutoSize = True
        Me.lblAnalysisName.Location = New System.Drawing.Point(18, 15)
        Me.lblAnalysisName.Name = "lblAnalysisName"
        Me.lblAnalysisName.Size = New System.Drawing.Size(79, 13)
        Me.lblAnalysisName.TabIndex = 0
        Me.lblAnalysisName.Text = "Analysis Name:"
        'picFlaw
        Me.picFlaw.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.picFlaw.Location = New System.Drawing.Point(186, 279)
        Me.picFlaw.Name = "picFlaw"
        Me.picFlaw.Size = New System.Drawing.Size(528, 219)
        Me.picFlaw.TabIndex = 3
        Me.picFlaw.TabStop = False
        'fraAnalysisType
        Me.fraAnalysisType.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.fraAnalysisType.Controls.Add(Me.radFtgFrac)
        Me.fraAnalysisType.Controls.Add(Me.radFrac)
        Me.fraAnalysisType.Controls.Add(Me.radFtg)
        Me.fraAnalysisType.Location = New System.Drawing.Point(18, 130)
        Me.fraAnalysisType.Name = "fraAnalysisType"
        Me.fraAnalysisType.Size = New System.Drawing.Size(162, 97)
        Me.fraAnalysisType.TabIndex = 2
        Me.fraAnalysisType.TabStop = False
        Me.fraAnalysisType.Text = "Analysis Type"
        'radFtgFrac
        Me.radFtgFrac.AutoSize = True
        Me.radFtgFrac.Location = New System.Drawing.Point(19, 62)
        Me.radFtgFrac.Name = "radFtgFrac"
        Me.radFtgFrac.Size = New System.Drawing.Size(123, 17)
        Me.radFtgFrac.TabIndex = 2
        Me.radFtgFrac.TabStop = True
        Me.radFtgFrac.Tag = "2"
        Me.radFtgFrac.Text = "Fatigue and Fracture"
        Me.radFtgFrac.UseVisualStyleBackColor = True
        'radFrac
        Me.radFrac.AutoSize = True
        Me.radFrac.Location = New System.Drawing.Point(19, 41)
        Me.radFrac.Name = "radFrac"
        Me.radFrac.Size = New System.Drawing.Size(64, 17)
        Me.radFrac.TabIndex = 1
        Me.radFrac.TabStop = True
        Me.radFrac.Tag = "1"
        Me.radFrac.Text = "Fracture"
        Me.radFrac.UseVisualStyleBackColor = True
        'radFtg
        Me.radFtg.AutoSize = True
        Me.radFtg.Location = New System.Drawing.Point(19, 20)
        Me.radFtg.Name = "radFtg"
        Me.radFtg.Size = New System.Drawing.Size(60, 17)
        Me.radFtg.TabIndex = 0
        Me.radFtg.TabStop = True
        Me.radFtg.Tag = "0"
        Me.radFtg.Text = "Fatigue"
        Me.radFtg.UseVisualStyleBackColor = True
        'fraPltPipeGeo
        Me.fraPltPipeGeo.Controls.Add(Me.txtTWPartial)
        Me.fraPltPipeGeo.Controls.Add(Me.lblTWPartialUnits)
        Me.fraPltPipeGeo.Controls.Add(Me.lblPlateW_CylLenUnits)
        Me.fraPltPipeGeo.Controls.Add(Me.lblPipeDUnits)
        Me.fraPltPipeGeo.Controls.Add(Me.lblWallThicktUnits)
        Me.fraPltPipeGeo.Controls.Add(Me.lblTWPartial)
        Me.fraPltPipeGeo.Controls.Add(Me.lblPlateW_CylLen)
        Me.fraPltPipeGeo.Controls.Add(Me.lblPipeD)
        Me.fraPltPipeGeo.Controls.Add(Me.lblWallThickt)
        Me.fraPltPipeGeo.Controls.Add(Me.chkPartPenetrate)
        Me.fraPltPipeGeo.Controls.Add(Me.txtPlateW_CylLen)
        Me.fraPltPipeGeo.Controls.Add(Me.txtWallThickt)
        Me.fraPltPipeGeo.Controls.Add(Me.txtPipeD)
        Me.fraPltPipeGeo.Location = New System.Drawing.Point(461, 15)
        Me.fraPltPipeGeo.Name = "fraPltPipeGeo"
        Me.fraPltPipeGeo.Size = New System.Drawing.Size(253, 212)
        Me.fraPltPipeGeo.TabIndex = 4
        Me.fraPltPipeGeo.TabStop = False
        Me.fraPltPipeGeo.Text = "Plate or Pipe Geometry"
        'txtTWPartial
        Me.txtTWPartial.AcceptsReturn = True
        Me.txtTWPartial.BackColor = System.Drawing.SystemColors.Window
        Me.txtTWPartial.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTWPartial.Enabled = False
        Me.txtTWPartial.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTWPartial.Location = New System.Drawing.Point(154, 178)
        Me.txtTWPartial.MaxLength = 0
        Me.txtTWPartial.Name = "txtTWPartial"
        Me.txtTWPartial.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTWPartial.Size = New System.Drawing.Size(57, 20)
        Me.txtTWPartial.TabIndex = 11
        Me.txtTWPartial.Text = "0"
        Me.txtTWPartial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'lblTWPartialUnits
        Me.lblTWPartialUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblTWPartialUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTWPartialUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTWPartialUnits.Location = New System.Drawing.Point(215, 180)
        Me.lblTWPartialUnits.Name = "lblTWPartialUnits"
        Me.lblTWPartialUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTWPartialUnits.Size = New System.Drawing.Size(25, 17)
        Me.lblTWPartialUnits.TabIndex = 12
        Me.lblTWPartialUnits.Text = "mm"
        'lblPlateW_CylLenUnits
        Me.lblPlateW_CylLenUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblPlateW_CylLenUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPlateW_CylLenUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPlateW_CylLenUnits.Location = New System.Drawing.Point(215, 65)
        Me.lblPlateW_CylLenUnits.Name = "lblPlateW_CylLenUnits"
        Me.lblPlateW_CylLenUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPlateW_CylLenUnits.Size = New System.Drawing.Size(25, 17)
        Me.lblPlateW_CylLenUnits.TabIndex = 5
        Me.lblPlateW_CylLenUnits.Text = "mm"
        'lblPipeDUnits
        Me.lblPipeDUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblPipeDUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPipeDUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPipeDUnits.Location = New System.Drawing.Point(215, 39)
        Me.lblPipeDUnits.Name = "lblPipeDUnits"
        Me.lblPipeDUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPipeDUnits.Size = New System.Drawing.Size(25, 17)
        Me.lblPipeDUnits.TabIndex = 2
        Me.lblPipeDUnits.Text = "mm"
        'lblWallThicktUnits
        Me.lblWallThicktUnits.BackColor = System.Drawing.Color.Transparent
        Me.lblWallThicktUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWallThicktUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWallThicktUnits.Location = New System.Drawing.Point(215, 93)
        Me.lblWallThicktUnits.Name = "lblWallThicktUnits"
        Me.lblWallThicktUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWallThicktUnits.Size = New System.Drawing.Size(25, 17)
        Me.lblWallThicktUnits.TabIndex = 8
        Me.lblWallThicktUnits.Text = "mm"
        'lblTWPartial
        Me.lblTWPartial.BackColor = System.Drawing.Color.Transparent
        Me.lblTWPartial.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTWPartial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTWPartial.Location = New System.Drawing.Point(59, 180)
        Me.lblTWPartial.Name = "lblTWPartial"
        Me.lblTWPartial.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTWPartial.Size = New System.Drawing.Size(89, 16)
        Me.lblTWPartial.TabIndex = 10
        Me.lblTWPartial.Text = "Weld Throat, tw:"
        'lblPlateW_CylLen
        Me.lblPlateW_CylLen.BackColor = System.Drawing.Color.Transparent
        Me.lblPlateW_CylLen.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPlateW_CylLen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPlateW_CylLen.Location = New System.Drawing.Point(17, 65)
        Me.lblPlateW_CylLen.Name = "lblPlateW_CylLen"
        Me.lblPlateW_CylLen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPlateW_CylLen.Size = New System.Drawing.Size(129, 17)
        Me.lblPlateW_CylLen.TabIndex = 3
        Me.lblPlateW_CylLen.Text = "Plate Width, W:"
        'lblPipeD
        Me.lblPipeD.BackColor = System.Drawing.Color.Transparent
        Me.lblPipeD.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPipeD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPipeD.Location = New System.Drawing.Point(16, 39)
        Me.lblPipeD.Name = "lblPipeD"
        Me.lblPipeD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPipeD.Size = New System.Drawing.Size(129, 17)
        Me.lblPipeD.TabIndex = 0
        Me.lblPipeD.Text = "Pipe Diameter, OD:"
        'lblWallThickt
        Me.lblWallThickt.BackColor = System.Drawing.Color.Transparent
        Me.lblWallThickt.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWallThickt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWallThickt.Location = New System.Drawing.Point(16, 93)
        Me.lblWallThickt.Name = "lblWallThickt"
        Me.lblWallThickt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWallThickt.Size = New System.Drawing.Size(129, 17)
        Me.lblWallThickt.TabIndex = 6
        Me.lblWallThickt.Text = "Wall Thickness, t:"
        'chkPartPenetrate
        Me.chkPartPenetrate.BackColor = System.Drawing.Color.Transparent
        Me.chkPartPenetrate.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPartPenetrate.Enabled = False
        Me.chkPartPenetrate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPartPenetrate.Location = New System.Drawing.Point(19, 158)
        Me.chkPartPenetrate.Name = "chkPartPenetrate"
        Me.chkPartPenetrate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPartPenetrate.Size = New System.Drawing.Size(177, 17)
        Me.chkPartPenetrate.TabIndex = 9
        Me.chkPartPenetrate.Text = "Partial Penetration Weld"
        Me.chkPartPenetrate.UseVisualStyleBackColor = False
        'txtPlateW_CylLen
        Me.txtPlateW_CylLen.AcceptsReturn = True
        Me.txtPlateW_CylLen.BackColor = System.Drawing.SystemColors.Window
        Me.txtPlateW_CylLen.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPlateW_CylLen.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPlateW_CylLen.Location = New System.Drawing.Point(152, 63)
        Me.txtPlateW_CylLen.MaxLength = 0
        Me.txtPlateW_CylLen.Name = "txtPlateW_CylLen"
        Me.txtPlateW_CylLen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPlateW_CylLen.Size = New System.Drawing.Size(57, 20)
        Me.txtPlateW_CylLen.TabIndex = 4
        Me.txtPlateW_CylLen.Text = "0"
        Me.txtPlateW_CylLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtWallThickt
        Me.txtWallThickt.AcceptsReturn = True
        Me.txtWallThickt.BackColor = System.Drawing.SystemColors.Window
        Me.txtWallThickt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWallThickt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWallThickt.Location = New System.Drawing.Point(152, 91)
        Me.txtWallThickt.MaxLength = 0
        Me.txtWallThickt.Name = "txtWallThickt"
        Me.txtWallThickt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWallThickt.Size = New System.Drawing.Size(57, 20)
        Me.txtWallThickt.TabIndex = 7
        Me.txtWallThickt.Text = "0"
        Me.txtWallThickt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'txtPipeD
        Me.txtPipeD.AcceptsReturn = True
        Me.txtPipeD.BackColor = System.Drawing.SystemColors.Window
        Me.txtPipeD.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPipeD.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPipeD.Location = New System.Drawing.Point(152, 37)
        Me.txtPipeD.MaxLength = 0
        Me.txtPipeD.Name = "txtPipeD"
        Me.txtPipeD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPipeD.Size = New System.Drawing.Size(57, 20)
        Me.txtPipeD.TabIndex = 1
        Me.txtPipeD.Text = "0"
        Me.txtPipeD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'fraFlawDef
        Me.fraFlawDef.Controls.Add(Me.cboFracBendRest)
        Me.fraFlawDef.Controls.Add(Me.cboSection)
        Me.fraFlawDef.Controls.Add(Me.cboFracWeldOrient)
        Me.fraFlawDef.Controls.Add(Me.cboOrient)
        Me.fraFlawDef.Controls.Add(Me.cboFlawType)
        Me.fraFlawDef.Controls.Add(Me.cboLocation)
        Me.fraFlawDef.Controls.Add(Me.cboUnits)
        Me.fraFlawDef.Location = New System.Drawing.Point(284, 15)
        Me.fraFlawDef.Name = "fraFlawDef"
        Me.fraFlawDef.Size = New System.Drawing.Size(171, 212)
        Me.fraFlawDef.TabIndex = 3
        Me.fraFlawDef.TabStop = False
        Me.fraFlawDef.Text = "Flaw Definition"
        'cboFracBendRest
        Me.cboFracBendRest.BackColor = System.Drawing.SystemColors.Window
        Me.cboFracBendRest.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFracBendRest.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFracBendRest.Items.AddRange(New Object() {"Normal", "None (pin joint)"})
        Me.cboFracBendRest.Location = New System.Drawing.Point(6, 181)
        Me.cboFracBendRest.Name = "cboFracBendRest"
        Me.cboFracBendRest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFracBendRest.Size = New System.Drawing.Size(153, 21)
        Me.cboFracBendRest.TabIndex = 6
        Me.cboFracBendRest.Text = "Bending Restraint"
        'cboSection
        Me.cboSection.BackColor = System.Drawing.SystemColors.Window
        Me.cboSection.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboSection.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboSection.Items.AddRange(New Object() {"Curved Shell (Pipe)", "Flat Plate"})
        Me.cboSection.Location = New System.Drawing.Point(6, 46)
        Me.cboSection.Name = "cboSection"
        Me.cboSection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboSection.Size = New System.Drawing.Size(153, 21)
        Me.cboSection.TabIndex = 1
        Me.cboSection.Text = "Section Type"
        'cboFracWeldOrient
        Me.cboFracWeldOrient.BackColor = System.Drawing.SystemColors.Window
        Me.cboFracWeldOrient.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFracWeldOrient.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFracWeldOrient.Items.AddRange(New Object() {"Parallel", "Perpendicular"})
        Me.cboFracWeldOrient.Location = New System.Drawing.Point(6, 154)
        Me.cboFracWeldOrient.Name = "cboFracWeldOrient"
        Me.cboFracWeldOrient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFracWeldOrient.Size = New System.Drawing.Size(153, 21)
        Me.cboFracWeldOrient.TabIndex = 5
        Me.cboFracWeldOrient.Text = "Flaw-Weld Orientation"
        'cboOrient
        Me.cboOrient.BackColor = System.Drawing.SystemColors.Window
        Me.cboOrient.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboOrient.Enabled = False
        Me.cboOrient.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboOrient.Items.AddRange(New Object() {"Axial", "Circumferential"})
        Me.cboOrient.Location = New System.Drawing.Point(6, 100)
        Me.cboOrient.Name = "cboOrient"
        Me.cboOrient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboOrient.Size = New System.Drawing.Size(153, 21)
        Me.cboOrient.TabIndex = 3
        Me.cboOrient.Text = "Flaw Orientation"
        'cboFlawType
        Me.cboFlawType.BackColor = System.Drawing.SystemColors.Window
        Me.cboFlawType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFlawType.Enabled = False
        Me.cboFlawType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFlawType.Items.AddRange(New Object() {"Surface", "Through", "Embedded", "Edge"})
        Me.cboFlawType.Location = New System.Drawing.Point(6, 73)
        Me.cboFlawType.Name = "cboFlawType"
        Me.cboFlawType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFlawType.Size = New System.Drawing.Size(153, 21)
        Me.cboFlawType.TabIndex = 2
        Me.cboFlawType.Text = "Flaw Type"
        'cboLocation
        Me.cboLocation.BackColor = System.Drawing.SystemColors.Window
        Me.cboLocation.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboLocation.Items.AddRange(New Object() {"Base Metal", "Weld Metal", "Weld Toe"})
        Me.cboLocation.Location = New System.Drawing.Point(6, 127)
        Me.cboLocation.Name = "cboLocation"
        Me.cboLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboLocation.Size = New System.Drawing.Size(153, 21)
        Me.cboLocation.TabIndex = 4
        Me.cboLocation.Text = "Flaw Location"
        'cboUnits
        Me.cboUnits.FormattingEnabled = True
        Me.cboUnits.Items.AddRange(New Object() {"Metric Units", "Imperial Units"})
        Me.cboUnits.Location = New System.Drawing.Point(6, 19)
        Me.cboUnits.Name = "cboUnits"
        Me.cboUnits.Size = New System.Drawing.Size(153, 21)
        Me.cboUnits.TabIndex = 0
        Me.cboUnits.Text = "Units"
        'tabGeometry
        Me.tabGeometry.BackColor = System.Drawing.Color.White
        Me.tabGeometry.Controls.Add(Me.fraWeldW)
        Me.tabGeometry.Controls.Add(Me.fraSCFs)
        Me.tabGeometry.Controls.Add(Me.fraEmbed)
        Me.tabGeometry.Controls.Add(Me.fraLength_c)
        Me.tabGeometry.Controls.Add(Me.fraDepth_a)
        Me.tabGeometry.Location = New System.Drawing.Point(4, 22)
        Me.tabGeometry.Name = "tabGeometry"
        Me.tabGeometry.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGeometry.Size = New System.Drawing.Size(885, 546)
        Me.tabGeometry.TabIndex = 1
        Me.tabGeometry.Text = "Geometry"
        'fraWeldW
        Me.fraWeldW.Controls.Add(Me.chkPlotWeldW)
        Me.fraWeldW.Controls.Add(Me.cboType_WeldW)
        Me.fraWeldW.Controls.Add(Me.lblUnitsMean_L)
        Me.fraWeldW.Controls.Add(Me.lblUnitsStdDev_L)
        Me.fraWeldW.Controls.Add(Me.lblUnitsWeldW_L)
        Me.fraWeldW.Controls.Add(Me.lblMean_WeldW)
        Me.fraWeldW.Controls.Add(Me.lblStdDev_WeldW)
        Me.fraWeldW.Controls.Add(Me.lblWeldW_L)
        Me.fraWeldW.Controls.Add(Me.txtMean_WeldW)
        Me.fraWeldW.Controls.Add(Me.txtStdDev_WeldW)
        Me.fraWeldW.Controls.Add(Me.txtWeldW_L)
        Me.fraWeldW.Controls.Add(Me.fraParam_WeldW)
        Me.fraWeldW.Location = New System.Drawing.Point(618, 6)
        Me.fraWeldW.Name = "fraWeldW"
        Me.fraWeldW.Size = New System.Drawing.Size(179, 228)
        Me.fraWeldW.TabIndex = 3
        Me.fraWeldW.TabStop = False
        Me.fraWeldW.Text = "Weld Width"
        'chkPlotWeldW
        Me.chkPlotWeldW.AutoSize = True
        Me.chkPlotWeldW.Enabled = False
        Me.chkPlotWeldW.Location = New System.Drawing.Point(15, 199)
        Me.chkPlotWeldW.Name = "chkPlotWeldW"
        Me.chkPlotWeldW.Size = New System.Drawing.Size(75, 17)
        Me.chkPlotWeldW.TabIndex = 11
        Me.chkPlotWeldW.Text = "Plot Visual"
        Me.chkPlotWeldW.UseVisualStyleBackColor = True
        'cboType_WeldW
        Me.cboType_WeldW.FormattingEnabled = True
        Me.cboType_WeldW.Items.AddRange(New Object() {"Normal", "LogNormal", "Weibull", "Uniform"})
        Me.cboType_WeldW.Location = New System.Drawing.Point(6, 98)
        Me.cboType_WeldW.Name = "cboType_WeldW"
        Me.cboType_WeldW.Size = New System.Drawing.Size(166, 21)
        Me.cboType_WeldW.TabIndex = 1
        'lblUnitsMean_L
        Me.lblUnitsMean_L.Location = New System.Drawing.Point(147, 133)
        Me.lblUnitsMean_L.Name = "lblUnitsMean_L"
        Me.lblUnitsMean_L.Size = New System.Drawing.Size(23, 20)
        Me.lblUnitsMean_L.TabIndex = 4
        Me.lblUnitsMean_L.Text = "mm"
        'lblUnitsStdDev_L
        Me.lblUnitsStdDev_L.Location = New System.Drawing.Point(147, 160)
        Me.lblUnitsStdDev_L.Name = "lblUnitsStdDev_L"
        Me.lblUnitsStdDev_L.Size = New System.Drawing.Size(23, 20)
        Me.lblUnitsStdDev_L.TabIndex = 10
        Me.lblUnitsStdDev_L.Text = "mm"
        'lblUnitsWeldW_L
        Me.lblUnitsWeldW_L.Location = New System.Drawing.Point(147, 143)
        Me.lblUnitsWeldW_L.Name = "lblUnitsWeldW_L"
        Me.lblUnitsWeldW_L.Size = New System.Drawing.Size(23, 20)
        Me.lblUnitsWeldW_L.TabIndex = 7
        Me.lblUnitsWeldW_L.Text = "mm"
        'lblMean_WeldW
        Me.lblMean_WeldW.Location = New System.Drawing.Point(16, 133)
        Me.lblMean_WeldW.Name = "lblMean_WeldW"
        Me.lblMean_WeldW.Size = New System.Drawing.Size(88, 19)
        Me.lblMean_WeldW.TabIndex = 2
        Me.lblMean_WeldW.Text = "Mean:"
        'lblStdDev_WeldW
        Me.lblStdDev_WeldW.Location = New System.Drawing.Point(16, 160)
        Me.lblStdDev_WeldW.Name = "lblStdDev_WeldW"
        Me.lblStdDev_WeldW.Size = New System.Drawing.Size(88, 19)
        Me.lblStdDev_WeldW.TabIndex = 8
        Me.lblStdDev_WeldW.Text = "Std Dev:"
        'lblWeldW_L
        Me.lblWeldW_L.Location = New System.Drawing.Point(12, 143)
        Me.lblWeldW_L.Name = "lblWeldW_L"
        Me.lblWeldW_L.Size = New System.Drawing.Size(88, 19)
        Me.lblWeldW_L.TabIndex = 5
        Me.lblWeldW_L.Text = "L:"
        'txtMean_WeldW
        Me.txtMean_WeldW.Location = New System.Drawing.Point(105, 133)
        Me.txtMean_WeldW.Name = "txtMean_WeldW"
        Me.txtMean_WeldW.Size = New System.Drawing.Size(42, 20)
        Me.txtMean_WeldW.TabIndex = 3
        'txtStdDev_WeldW
        Me.txtStdDev_WeldW.Location = New System.Drawing.Point(105, 160)
        Me.txtStdDev_WeldW.Name = "txtStdDev_WeldW"
        Me.txtStdDev_WeldW.Size = New System.Drawing.Size(42, 20)
        Me.txtStdDev_WeldW.TabIndex = 9
        'txtWeldW_L
        Me.txtWeldW_L.Location = New System.Drawing.Point(105, 143)
        Me.txtWeldW_L.Name = "txtWeldW_L"
        Me.txtWeldW_L.Size = New System.Drawing.Size(42, 20)
        Me.txtWeldW_L.TabIndex = 6
        'fraParam_WeldW
        Me.fraParam_WeldW.Controls.Add(Me.radProb_WeldW)
        Me.fraParam_WeldW.Controls.Add(Me.radDeter_WeldW)
        Me.fraParam_WeldW.Location = New System.Drawing.Point(7, 19)
        Me.fraParam_WeldW.Name = "fraParam_WeldW"
        Me.fraParam_WeldW.Size = New System.Drawing.Size(167, 64)
        Me.fraParam_WeldW.TabIndex = 0
        Me.fraParam_WeldW.TabStop = False
        Me.fraParam_WeldW.Text = "Parameter Type"
        'radProb_WeldW
        Me.radProb_WeldW.AutoSize = True
        Me.radProb_WeldW.Location = New System.Drawing.Point(17, 39)
        Me.radProb_WeldW.Name = "radProb_WeldW"
        Me.radProb_WeldW.Size = New System.Drawing.Size(81, 17)
        Me.radProb_WeldW.TabIndex = 1
        Me.radProb_WeldW.TabStop = True
        Me.radProb_WeldW.Text = "Probabilistic"
        Me.radProb_WeldW.UseVisualStyleBackColor = True
        'radDeter_WeldW
        Me.radDeter_WeldW.AutoSize = True
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub
End Class

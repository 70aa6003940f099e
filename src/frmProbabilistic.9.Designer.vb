Partial Class frmProbabilistic
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtMean_PriBend As System.Windows.Forms.TextBox
    Friend WithEvents txtStdDevPriBend As System.Windows.Forms.TextBox
    Friend WithEvents chkPlotSecBend As System.Windows.Forms.CheckBox
    Friend WithEvents lblUnitsSecBend As System.Windows.Forms.Label
    Friend WithEvents lblUnitsStdDevSecBend As System.Windows.Forms.Label
    Friend WithEvents lblUnitsMeanSecBend As System.Windows.Forms.Label
    Friend WithEvents lblSecBend As System.Windows.Forms.Label
    Friend WithEvents txtSecBend As System.Windows.Forms.TextBox
    Friend WithEvents lblStdDevSecBend As System.Windows.Forms.Label
    Friend WithEvents txtStdDevSecBend As System.Windows.Forms.TextBox
    Friend WithEvents lblMeanSecBend As System.Windows.Forms.Label
    Friend WithEvents txtMeanSecBend As System.Windows.Forms.TextBox
    Friend WithEvents cboTypeSecBend As System.Windows.Forms.ComboBox
    Friend WithEvents fraParamSecBend As System.Windows.Forms.GroupBox
    Friend WithEvents radProb_SecBend As System.Windows.Forms.RadioButton
    Friend WithEvents radDeter_SecBend As System.Windows.Forms.RadioButton
    Friend WithEvents lblFileXofY As System.Windows.Forms.Label
    Friend WithEvents chrtProbFinal As C1.Win.C1Chart.C1Chart
    Friend WithEvents lblAnalysisName As System.Windows.Forms.Label
    Friend WithEvents txtAnalysisName As System.Windows.Forms.TextBox
    Friend WithEvents fraBaseMetal As System.Windows.Forms.GroupBox

    Friend WithEvents fraWeldMetal As System.Windows.Forms.GroupBox

    Friend WithEvents fraCTODWM As System.Windows.Forms.GroupBox
    Friend WithEvents chkPlot_CTODWM As System.Windows.Forms.CheckBox
    Friend WithEvents lblUnitsMean_CTODWM As System.Windows.Forms.Label
    Friend WithEvents lblUnitsStdDev_CTODWM As System.Windows.Forms.Label
    Friend WithEvents lblUnitsCTODWM As System.Windows.Forms.Label
    Friend WithEvents lblMean_CTODWM As System.Windows.Forms.Label
    Friend WithEvents lblStdDev_CTODWM As System.Windows.Forms.Label
    Friend WithEvents lblCTODWM As System.Windows.Forms.Label
    Friend WithEvents txtMean_CTODWM As System.Windows.Forms.TextBox
    Friend WithEvents txtStdDev_CTODWM As System.Windows.Forms.TextBox
    Friend WithEvents txtCTODWM As System.Windows.Forms.TextBox
    Friend WithEvents fraTypeCTODWM As System.Windows.Forms.GroupBox
    Friend WithEvents radProb_CTODWM As System.Windows.Forms.RadioButton
    Friend WithEvents radDeter_CTODWM As System.Windows.Forms.RadioButton

    Friend WithEvents cboType_CTODWM As System.Windows.Forms.ComboBox
    Friend WithEvents fraUTSWM As System.Windows.Forms.GroupBox
    Friend WithEvents lblUTSWM As System.Windows.Forms.Label
    Friend WithEvents chkPlot_UTSWM As System.Windows.Forms.CheckBox
    Friend WithEvents cboType_UTSWM As System.Windows.Forms.ComboBox
    Friend WithEvents lblMean_UTSWM As System.Windows.Forms.Label
    Friend WithEvents lblStdDev_UTSWM As System.Windows.Forms.Label
    Friend WithEvents txtMean_UTSWM As System.Windows.Forms.TextBox
    Friend WithEvents txtStdDev_UTSWM As System.Windows.Forms.TextBox
    Friend WithEvents txtUTSWM As System.Windows.Forms.TextBox
    Friend WithEvents fraParam_UTSWM As System.Windows.Forms.GroupBox
    Friend WithEvents radProb_UTSWM As System.Windows.Forms.RadioButton
    Friend WithEvents radDeter_UTSWM As System.Windows.Forms.RadioButton
    Friend WithEvents fraYSWM As System.Windows.Forms.GroupBox
    Friend WithEvents chkPlot_YSWM As System.Windows.Forms.CheckBox
End Class

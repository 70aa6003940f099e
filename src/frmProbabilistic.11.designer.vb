Partial Class frmProbabilistic
    Inherits System.Windows.Forms.Form

    Friend WithEvents radDeter_YS As System.Windows.Forms.RadioButton
    Friend WithEvents lblYS As System.Windows.Forms.Label
    Friend WithEvents chkPlot_Mtlm As System.Windows.Forms.CheckBox

    Friend WithEvents lblStdDev_Mtlm As System.Windows.Forms.Label
    Friend WithEvents txtStdDev_Mtlm As System.Windows.Forms.TextBox
    Friend WithEvents lblMean_Mtlm As System.Windows.Forms.Label
    Friend WithEvents txtMean_Mtlm As System.Windows.Forms.TextBox
    Friend WithEvents cboType_Mtlm As System.Windows.Forms.ComboBox
    Friend WithEvents fraType_Mtlm As System.Windows.Forms.GroupBox
    Friend WithEvents radProb_Mtlm As System.Windows.Forms.RadioButton
    Friend WithEvents radDeter_Mtlm As System.Windows.Forms.RadioButton

    Friend WithEvents txtMtlm As System.Windows.Forms.TextBox
    Friend WithEvents lblMtlm As System.Windows.Forms.Label
    Friend WithEvents txtMatName As System.Windows.Forms.TextBox
    Friend WithEvents lblMatName As System.Windows.Forms.Label
    Friend WithEvents txtMatNameWM As System.Windows.Forms.TextBox
    Friend WithEvents lblMatNameWM As System.Windows.Forms.Label
    Friend WithEvents fraPDMtl As System.Windows.Forms.GroupBox
    Public WithEvents txtPoisson As System.Windows.Forms.TextBox
    Public WithEvents txtYoungMod As System.Windows.Forms.TextBox
    Public WithEvents lblPoisson As System.Windows.Forms.Label

    Public WithEvents lblYoungMod As System.Windows.Forms.Label
    Public WithEvents lblUnitsYoungMod As System.Windows.Forms.Label
    Friend WithEvents cmdSaveProbInputs As System.Windows.Forms.Button
    Friend WithEvents txtDesignLife As System.Windows.Forms.TextBox
    Friend WithEvents lblDesignLife As System.Windows.Forms.Label
    Friend WithEvents lblUnitsDesignLife As System.Windows.Forms.Label
    Friend WithEvents cmdReadProbInputs As System.Windows.Forms.Button
    Friend WithEvents cmdBrowseProbFiles As System.Windows.Forms.Button
    Friend WithEvents txtFilePath As System.Windows.Forms.TextBox
    Friend WithEvents lblFilePath As System.Windows.Forms.Label
    Friend WithEvents lblSpmFile As System.Windows.Forms.Label
    Friend WithEvents fraTransferFunc As System.Windows.Forms.GroupBox
    Friend WithEvents chkPlot_Bending As System.Windows.Forms.CheckBox
    Friend WithEvents chkPlotMembrane As System.Windows.Forms.CheckBox
    Friend WithEvents lblUnitsBending As System.Windows.Forms.Label
    Friend WithEvents lblUnitsStdDevBending As System.Windows.Forms.Label
    Friend WithEvents lblUnitsMeanBending As System.Windows.Forms.Label
    Friend WithEvents lblUnitsStdDevMembrane As System.Windows.Forms.Label
    Friend WithEvents lblUnitsMeanMembrane As System.Windows.Forms.Label
    Friend WithEvents lblUnitsMembrane As System.Windows.Forms.Label
    Friend WithEvents lblBending As System.Windows.Forms.Label
    Friend WithEvents txtBending As System.Windows.Forms.TextBox
    Friend WithEvents lblMembrane As System.Windows.Forms.Label
    Friend WithEvents lblStdDev_Bending As System.Windows.Forms.Label
    Friend WithEvents txtMembrane As System.Windows.Forms.TextBox
    Friend WithEvents txtStdDev_Bending As System.Windows.Forms.TextBox
    Friend WithEvents lblMean_Bending As System.Windows.Forms.Label
    Friend WithEvents txtMean_Bending As System.Windows.Forms.TextBox
    Friend WithEvents cboType_Bending As System.Windows.Forms.ComboBox
    Friend WithEvents fraParam_Bending As System.Windows.Forms.GroupBox
    Friend WithEvents radProb_Bending As System.Windows.Forms.RadioButton
    Friend WithEvents radDeter_Bending As System.Windows.Forms.RadioButton
    Friend WithEvents fraParam_Membrane As System.Windows.Forms.GroupBox
    Friend WithEvents radProb_Membrane As System.Windows.Forms.RadioButton
    Friend WithEvents radDeter_Membrane As System.Windows.Forms.RadioButton
    Friend WithEvents lblMean_Membrane As System.Windows.Forms.Label
    Friend WithEvents lblStdDev_Membrane As System.Windows.Forms.Label
End Class

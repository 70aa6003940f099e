Partial Class frmProbabilistic
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Friend WithEvents fraEmbed As System.Windows.Forms.GroupBox
    Friend WithEvents cboType_Embed As System.Windows.Forms.ComboBox
    Friend WithEvents lblUnitsEmbed_p As System.Windows.Forms.Label
    Friend WithEvents lblMean_Embed As System.Windows.Forms.Label
    Friend WithEvents lblStdDev_Embed As System.Windows.Forms.Label
    Friend WithEvents lblEmbed_p As System.Windows.Forms.Label
    Friend WithEvents txtMean_Embed As System.Windows.Forms.TextBox
    Friend WithEvents txtStdDev_Embed As System.Windows.Forms.TextBox
    Friend WithEvents txtEmbed_p As System.Windows.Forms.TextBox
    Friend WithEvents fraParam_Embed As System.Windows.Forms.GroupBox
    Friend WithEvents radProb_Embed As System.Windows.Forms.RadioButton
    Friend WithEvents radDeter_Embed As System.Windows.Forms.RadioButton
    Friend WithEvents fraSCFs As System.Windows.Forms.GroupBox
    Friend WithEvents cboType_ktm As System.Windows.Forms.ComboBox
    Friend WithEvents lblMean_ktm As System.Windows.Forms.Label
    Friend WithEvents lblStdDev_ktm As System.Windows.Forms.Label
    Friend WithEvents lbl_ktm As System.Windows.Forms.Label
    Friend WithEvents txtMean_ktm As System.Windows.Forms.TextBox
    Friend WithEvents txtStdDev_ktm As System.Windows.Forms.TextBox
    Friend WithEvents txt_ktm As System.Windows.Forms.TextBox
    Friend WithEvents fraParam_ktm As System.Windows.Forms.GroupBox
    Friend WithEvents radProb_ktm As System.Windows.Forms.RadioButton
    Friend WithEvents radDeter_ktm As System.Windows.Forms.RadioButton
    Friend WithEvents fraKTM As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_ktb As System.Windows.Forms.Label
    Friend WithEvents txt_ktb As System.Windows.Forms.TextBox
    Friend WithEvents fraParam_ktb As System.Windows.Forms.GroupBox
    Friend WithEvents radProb_ktb As System.Windows.Forms.RadioButton
    Friend WithEvents radDeter_ktb As System.Windows.Forms.RadioButton
    Friend WithEvents lblMean_ktb As System.Windows.Forms.Label
    Friend WithEvents lblStdDev_ktb As System.Windows.Forms.Label
    Friend WithEvents cboType_ktb As System.Windows.Forms.ComboBox
    Friend WithEvents txtMean_ktb As System.Windows.Forms.TextBox
    Friend WithEvents txtStdDev_ktb As System.Windows.Forms.TextBox
    Friend WithEvents fraKM As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_km As System.Windows.Forms.Label
    Friend WithEvents txt_km As System.Windows.Forms.TextBox
    Friend WithEvents fraParam_km As System.Windows.Forms.GroupBox
    Friend WithEvents radProb_km As System.Windows.Forms.RadioButton
    Friend WithEvents radDeter_km As System.Windows.Forms.RadioButton
    Friend WithEvents lblMean_km As System.Windows.Forms.Label
    Friend WithEvents lblStdDev_km As System.Windows.Forms.Label
    Friend WithEvents cboType_km As System.Windows.Forms.ComboBox
    Friend WithEvents txtMean_km As System.Windows.Forms.TextBox
    Friend WithEvents txtStdDev_km As System.Windows.Forms.TextBox
    Friend WithEvents chkPlot_km As System.Windows.Forms.CheckBox
    Friend WithEvents chkPlot_ktb As System.Windows.Forms.CheckBox
    Friend WithEvents chkPlot_ktm As System.Windows.Forms.CheckBox
    Friend WithEvents chkPlotEmbed As System.Windows.Forms.CheckBox
    Friend WithEvents chkPlot_c As System.Windows.Forms.CheckBox
    Friend WithEvents chkPlot_a As System.Windows.Forms.CheckBox
    Friend WithEvents fraWeldW As System.Windows.Forms.GroupBox
#End Region
End Class

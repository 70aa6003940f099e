Partial Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents fraFracInputs As System.Windows.Forms.GroupBox
    Public WithEvents cmdFracOpts As System.Windows.Forms.Button
    Public WithEvents cboFracForm As System.Windows.Forms.ComboBox
    Public WithEvents cboFracBendRest As System.Windows.Forms.ComboBox
    Public WithEvents cboFracOpt1 As System.Windows.Forms.ComboBox
    Public WithEvents cboFracUnits As System.Windows.Forms.ComboBox
    Public WithEvents cmdFracFileStress As System.Windows.Forms.Button
    Public WithEvents cmdFracMtl As System.Windows.Forms.Button
    Public WithEvents cmdFracGeo As System.Windows.Forms.Button
    Public WithEvents cmdFracUserStress As System.Windows.Forms.Button
    Public WithEvents cboFracSection As System.Windows.Forms.ComboBox
    Public WithEvents cboFracFlawType As System.Windows.Forms.ComboBox
    Public WithEvents cboFracOrient As System.Windows.Forms.ComboBox
    Public WithEvents cboFracLocation As System.Windows.Forms.ComboBox
    Public WithEvents lblFracOr As System.Windows.Forms.Label
    Public WithEvents cmdFracHelp As System.Windows.Forms.Button
    Public WithEvents cmdFracReset As System.Windows.Forms.Button
    Public WithEvents fraFracResults As System.Windows.Forms.GroupBox
    Public WithEvents cmdFracChrtFAD As System.Windows.Forms.Button
    Public WithEvents cmdFracChrtLen As System.Windows.Forms.Button
    Public WithEvents cmdFracChrtDepth As System.Windows.Forms.Button
    Public WithEvents cmdFracRun As System.Windows.Forms.Button
    Public WithEvents lblLkorBrk As System.Windows.Forms.Label
    Public WithEvents lblFracMtlUnits As System.Windows.Forms.Label
    Public WithEvents lblFracAppKL1 As System.Windows.Forms.Label
    Public WithEvents lblFracLenUnits As System.Windows.Forms.Label
    Public WithEvents lblFracSFUnits As System.Windows.Forms.Label
    Public WithEvents lblFracDepthUnits As System.Windows.Forms.Label
    Public WithEvents lblFracSFRes As System.Windows.Forms.Label
    Public WithEvents lblFracSF As System.Windows.Forms.Label
    Public WithEvents lblFracMtlVal As System.Windows.Forms.Label
    Public WithEvents lblFracMtl As System.Windows.Forms.Label
    Public WithEvents lblFracDepthRes As System.Windows.Forms.Label
    Public WithEvents lblFracLenRes As System.Windows.Forms.Label
    Public WithEvents lblFracDepth As System.Windows.Forms.Label
    Public WithEvents lblFracLen As System.Windows.Forms.Label
    Public WithEvents lblFracResult As System.Windows.Forms.Label
    Friend WithEvents chrtFinalFail As C1.Win.C1Chart.C1Chart
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdFtgChrtDepth As System.Windows.Forms.Button
    Public WithEvents cmdFtgChrtLen As System.Windows.Forms.Button
    Public WithEvents cmdFtgRun As System.Windows.Forms.Button
    Public WithEvents lblFtgTimeUnit As System.Windows.Forms.Label
    Public WithEvents lblFtgDeptha As System.Windows.Forms.Label
    Public WithEvents lblFtgDepth As System.Windows.Forms.Label
    Public WithEvents lblFtgLengthc As System.Windows.Forms.Label
    Public WithEvents lblFtgTotCycles As System.Windows.Forms.Label
    Public WithEvents lblFtgLength As System.Windows.Forms.Label
    Public WithEvents lblFtgTime As System.Windows.Forms.Label
    Public WithEvents lblFtgCycles As System.Windows.Forms.Label
    Public WithEvents lblFtgCaseName As System.Windows.Forms.Label
    Public WithEvents lblFtgCase As System.Windows.Forms.Label
#End Region
End Class

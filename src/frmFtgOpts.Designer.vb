<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFtgOpts
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents fraLimits As System.Windows.Forms.GroupBox
	Public WithEvents chkLmtDefault As System.Windows.Forms.CheckBox
	Public WithEvents lblGeoLimit As System.Windows.Forms.Label
	Public WithEvents txtGeoLimit As System.Windows.Forms.TextBox
	Public WithEvents lblTimeLimit As System.Windows.Forms.Label
	Public WithEvents txtTimeLimit As System.Windows.Forms.TextBox
	Public WithEvents fraThresh As System.Windows.Forms.GroupBox
	Public WithEvents chkThresh As System.Windows.Forms.CheckBox
	Public WithEvents optThreshEq As System.Windows.Forms.RadioButton
	Public WithEvents optThreshManual As System.Windows.Forms.RadioButton
	Public WithEvents lblManualThresh As System.Windows.Forms.Label
	Public WithEvents txtManualThresh As System.Windows.Forms.TextBox
	Public WithEvents lblMeanLoad As System.Windows.Forms.Label
	Public WithEvents txtMeanLoad As System.Windows.Forms.TextBox
	Public WithEvents lbl2ndMem As System.Windows.Forms.Label
	Public WithEvents txt2ndMem As System.Windows.Forms.TextBox
	Public WithEvents lbl2ndBend As System.Windows.Forms.Label
	Public WithEvents txt2ndBend As System.Windows.Forms.TextBox
	Public WithEvents fraRetard As System.Windows.Forms.GroupBox
	Public WithEvents chkRetard As System.Windows.Forms.CheckBox
	Public WithEvents optRtdAll As System.Windows.Forms.RadioButton
	Public WithEvents optRtdInfreq As System.Windows.Forms.RadioButton
	Public WithEvents lblRtdMnMem As System.Windows.Forms.Label
	Public WithEvents txtRtdMnMem As System.Windows.Forms.TextBox
	Public WithEvents lblRtdMnBend As System.Windows.Forms.Label
	Public WithEvents txtRtdMnBend As System.Windows.Forms.TextBox
	Public WithEvents lblRtdParam As System.Windows.Forms.Label
	Public WithEvents txtRtdParam As System.Windows.Forms.TextBox
	Public WithEvents fraExtreme As System.Windows.Forms.GroupBox
	Public WithEvents chkExtreme As System.Windows.Forms.CheckBox
	Public WithEvents lblExtremeRange As System.Windows.Forms.Label
	Public WithEvents txtExtremeRange As System.Windows.Forms.TextBox
	Public WithEvents lblExtremeFreq As System.Windows.Forms.Label
	Public WithEvents txtExtremeFreq As System.Windows.Forms.TextBox
	Public WithEvents lblExtremeTime As System.Windows.Forms.Label
	Public WithEvents txtExtremeTime As System.Windows.Forms.TextBox
	Public WithEvents chkSCF As System.Windows.Forms.CheckBox
	Public WithEvents cmdSCF As System.Windows.Forms.Button
	Public WithEvents chkRdmSpm As System.Windows.Forms.CheckBox
	Public WithEvents chkSave As System.Windows.Forms.CheckBox
	Public WithEvents lblMinersLmt As System.Windows.Forms.Label
	Public WithEvents txtMinersLmt As System.Windows.Forms.TextBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdHelp As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.fraLimits = New System.Windows.Forms.GroupBox
		Me.chkLmtDefault = New System.Windows.Forms.CheckBox
		Me.lblGeoLimit = New System.Windows.Forms.Label
		Me.txtGeoLimit = New System.Windows.Forms.TextBox
		Me.lblTimeLimit = New System.Windows.Forms.Label
		Me.txtTimeLimit = New System.Windows.Forms.TextBox
		Me.fraThresh = New System.Windows.Forms.GroupBox
		Me.chkThresh = New System.Windows.Forms.CheckBox
		Me.optThreshEq = New System.Windows.Forms.RadioButton
		Me.optThreshManual = New System.Windows.Forms.RadioButton
		Me.lblManualThresh = New System.Windows.Forms.Label
		Me.txtManualThresh = New System.Windows.Forms.TextBox
		Me.lblMeanLoad = New System.Windows.Forms.Label
		Me.txtMeanLoad = New System.Windows.Forms.TextBox
		Me.lbl2ndMem = New System.Windows.Forms.Label
		Me.txt2ndMem = New System.Windows.Forms.TextBox
		Me.lbl2ndBend = New System.Windows.Forms.Label
		Me.txt2ndBend = New System.Windows.Forms.TextBox
		Me.fraRetard = New System.Windows.Forms.GroupBox
		Me.chkRetard = New System.Windows.Forms.CheckBox
		Me.optRtdAll = New System.Windows.Forms.RadioButton
		Me.optRtdInfreq = New System.Windows.Forms.RadioButton
		Me.lblRtdMnMem = New System.Windows.Forms.Label
		Me.txtRtdMnMem = New System.Windows.Forms.TextBox
		Me.lblRtdMnBend = New System.Windows.Forms.Label
		Me.txtRtdMnBend = New System.Windows.Forms.TextBox
		Me.lblRtdParam = New System.Windows.Forms.Label
		Me.txtRtdParam = New System.Windows.Forms.TextBox
		Me.fraExtreme = New System.Windows.Forms.GroupBox
		Me.chkExtreme = New System.Windows.Forms.CheckBox
		Me.lblExtremeRange = New System.Windows.Forms.Label
		Me.txtExtremeRange = New System.Windows.Forms.TextBox
		Me.lblExtremeFreq = New System.Windows.Forms.Label
		Me.txtExtremeFreq = New System.Windows.Forms.TextBox
		Me.lblExtremeTime = New System.Windows.Forms.Label
		Me.txtExtremeTime = New System.Windows.Forms.TextBox
		Me.chkSCF = New System.Windows.Forms.CheckBox
		Me.cmdSCF = New System.Windows.Forms.Button
		Me.chkRdmSpm = New System.Windows.Forms.CheckBox
		Me.chkSave = New System.Windows.Forms.CheckBox
		Me.lblMinersLmt = New System.Windows.Forms.Label
		Me.txtMinersLmt = New System.Windows.Forms.TextBox
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdHelp = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'fraLimits
		'
		Me.fraLimits.Location = New System.Drawing.Point(12, 8)
		Me.fraLimits.Size = New System.Drawing.Size(420, 82)
		Me.fraLimits.Name = "fraLimits"
		Me.fraLimits.Text = "Analysis Limits"
		'
		'chkLmtDefault
		'
		Me.chkLmtDefault.Location = New System.Drawing.Point(10, 18)
		Me.chkLmtDefault.Size = New System.Drawing.Size(180, 20)
		Me.chkLmtDefault.Name = "chkLmtDefault"
		Me.chkLmtDefault.Text = "Default limits"
		Me.chkLmtDefault.TabIndex = 0
		'
		'lblGeoLimit
		'
		Me.lblGeoLimit.Location = New System.Drawing.Point(10, 40)
		Me.lblGeoLimit.Size = New System.Drawing.Size(200, 17)
		Me.lblGeoLimit.Name = "lblGeoLimit"
		Me.lblGeoLimit.Text = "Depth to Thickness (%):"
		'
		'txtGeoLimit
		'
		Me.txtGeoLimit.Location = New System.Drawing.Point(210, 37)
		Me.txtGeoLimit.Size = New System.Drawing.Size(70, 20)
		Me.txtGeoLimit.Name = "txtGeoLimit"
		Me.txtGeoLimit.TabIndex = 1
		'
		'lblTimeLimit
		'
		Me.lblTimeLimit.Location = New System.Drawing.Point(10, 60)
		Me.lblTimeLimit.Size = New System.Drawing.Size(200, 17)
		Me.lblTimeLimit.Name = "lblTimeLimit"
		Me.lblTimeLimit.Text = "Analysis End Time (years):"
		'
		'txtTimeLimit
		'
		Me.txtTimeLimit.Location = New System.Drawing.Point(210, 57)
		Me.txtTimeLimit.Size = New System.Drawing.Size(70, 20)
		Me.txtTimeLimit.Name = "txtTimeLimit"
		Me.txtTimeLimit.TabIndex = 2
		'
		'fraThresh
		'
		Me.fraThresh.Location = New System.Drawing.Point(12, 92)
		Me.fraThresh.Size = New System.Drawing.Size(420, 130)
		Me.fraThresh.Name = "fraThresh"
		Me.fraThresh.Text = "Growth Threshold"
		'
		'chkThresh
		'
		Me.chkThresh.Location = New System.Drawing.Point(10, 18)
		Me.chkThresh.Size = New System.Drawing.Size(180, 20)
		Me.chkThresh.Name = "chkThresh"
		Me.chkThresh.Text = "Growth threshold"
		Me.chkThresh.TabIndex = 3
		'
		'optThreshEq
		'
		Me.optThreshEq.Location = New System.Drawing.Point(190, 18)
		Me.optThreshEq.Size = New System.Drawing.Size(110, 20)
		Me.optThreshEq.Name = "optThreshEq"
		Me.optThreshEq.Text = "BS 7910 equation"
		Me.optThreshEq.TabIndex = 4
		'
		'optThreshManual
		'
		Me.optThreshManual.Location = New System.Drawing.Point(305, 18)
		Me.optThreshManual.Size = New System.Drawing.Size(105, 20)
		Me.optThreshManual.Name = "optThreshManual"
		Me.optThreshManual.Text = "Manual value"
		Me.optThreshManual.TabIndex = 5
		'
		'lblManualThresh
		'
		Me.lblManualThresh.Location = New System.Drawing.Point(10, 44)
		Me.lblManualThresh.Size = New System.Drawing.Size(200, 17)
		Me.lblManualThresh.Name = "lblManualThresh"
		Me.lblManualThresh.Text = "Threshold:"
		'
		'txtManualThresh
		'
		Me.txtManualThresh.Location = New System.Drawing.Point(210, 41)
		Me.txtManualThresh.Size = New System.Drawing.Size(70, 20)
		Me.txtManualThresh.Name = "txtManualThresh"
		Me.txtManualThresh.TabIndex = 6
		'
		'lblMeanLoad
		'
		Me.lblMeanLoad.Location = New System.Drawing.Point(10, 68)
		Me.lblMeanLoad.Size = New System.Drawing.Size(200, 17)
		Me.lblMeanLoad.Name = "lblMeanLoad"
		Me.lblMeanLoad.Text = "Mean Load:"
		'
		'txtMeanLoad
		'
		Me.txtMeanLoad.Location = New System.Drawing.Point(210, 65)
		Me.txtMeanLoad.Size = New System.Drawing.Size(70, 20)
		Me.txtMeanLoad.Name = "txtMeanLoad"
		Me.txtMeanLoad.TabIndex = 7
		'
		'lbl2ndMem
		'
		Me.lbl2ndMem.Location = New System.Drawing.Point(10, 92)
		Me.lbl2ndMem.Size = New System.Drawing.Size(200, 17)
		Me.lbl2ndMem.Name = "lbl2ndMem"
		Me.lbl2ndMem.Text = "Secondary Membrane, Qm:"
		'
		'txt2ndMem
		'
		Me.txt2ndMem.Location = New System.Drawing.Point(210, 89)
		Me.txt2ndMem.Size = New System.Drawing.Size(70, 20)
		Me.txt2ndMem.Name = "txt2ndMem"
		Me.txt2ndMem.TabIndex = 8
		'
		'lbl2ndBend
		'
		Me.lbl2ndBend.Location = New System.Drawing.Point(290, 92)
		Me.lbl2ndBend.Size = New System.Drawing.Size(55, 17)
		Me.lbl2ndBend.Name = "lbl2ndBend"
		Me.lbl2ndBend.Text = "Qb:"
		'
		'txt2ndBend
		'
		Me.txt2ndBend.Location = New System.Drawing.Point(340, 89)
		Me.txt2ndBend.Size = New System.Drawing.Size(70, 20)
		Me.txt2ndBend.Name = "txt2ndBend"
		Me.txt2ndBend.TabIndex = 9
		'
		'fraRetard
		'
		Me.fraRetard.Location = New System.Drawing.Point(12, 228)
		Me.fraRetard.Size = New System.Drawing.Size(420, 104)
		Me.fraRetard.Name = "fraRetard"
		Me.fraRetard.Text = "Crack Retardation"
		'
		'chkRetard
		'
		Me.chkRetard.Location = New System.Drawing.Point(10, 18)
		Me.chkRetard.Size = New System.Drawing.Size(180, 20)
		Me.chkRetard.Name = "chkRetard"
		Me.chkRetard.Text = "Crack retardation"
		Me.chkRetard.TabIndex = 10
		'
		'optRtdAll
		'
		Me.optRtdAll.Location = New System.Drawing.Point(190, 18)
		Me.optRtdAll.Size = New System.Drawing.Size(110, 20)
		Me.optRtdAll.Name = "optRtdAll"
		Me.optRtdAll.Text = "All load events"
		Me.optRtdAll.TabIndex = 11
		'
		'optRtdInfreq
		'
		Me.optRtdInfreq.Location = New System.Drawing.Point(305, 18)
		Me.optRtdInfreq.Size = New System.Drawing.Size(110, 20)
		Me.optRtdInfreq.Name = "optRtdInfreq"
		Me.optRtdInfreq.Text = "Infrequent only"
		Me.optRtdInfreq.TabIndex = 12
		'
		'lblRtdMnMem
		'
		Me.lblRtdMnMem.Location = New System.Drawing.Point(10, 44)
		Me.lblRtdMnMem.Size = New System.Drawing.Size(200, 17)
		Me.lblRtdMnMem.Name = "lblRtdMnMem"
		Me.lblRtdMnMem.Text = "Mean Membrane:"
		'
		'txtRtdMnMem
		'
		Me.txtRtdMnMem.Location = New System.Drawing.Point(210, 41)
		Me.txtRtdMnMem.Size = New System.Drawing.Size(70, 20)
		Me.txtRtdMnMem.Name = "txtRtdMnMem"
		Me.txtRtdMnMem.TabIndex = 13
		'
		'lblRtdMnBend
		'
		Me.lblRtdMnBend.Location = New System.Drawing.Point(10, 68)
		Me.lblRtdMnBend.Size = New System.Drawing.Size(200, 17)
		Me.lblRtdMnBend.Name = "lblRtdMnBend"
		Me.lblRtdMnBend.Text = "Mean Bending:"
		'
		'txtRtdMnBend
		'
		Me.txtRtdMnBend.Location = New System.Drawing.Point(210, 65)
		Me.txtRtdMnBend.Size = New System.Drawing.Size(70, 20)
		Me.txtRtdMnBend.Name = "txtRtdMnBend"
		Me.txtRtdMnBend.TabIndex = 14
		'
		'lblRtdParam
		'
		Me.lblRtdParam.Location = New System.Drawing.Point(290, 44)
		Me.lblRtdParam.Size = New System.Drawing.Size(55, 17)
		Me.lblRtdParam.Name = "lblRtdParam"
		Me.lblRtdParam.Text = "Param.:"
		'
		'txtRtdParam
		'
		Me.txtRtdParam.Location = New System.Drawing.Point(340, 41)
		Me.txtRtdParam.Size = New System.Drawing.Size(70, 20)
		Me.txtRtdParam.Name = "txtRtdParam"
		Me.txtRtdParam.TabIndex = 15
		'
		'fraExtreme
		'
		Me.fraExtreme.Location = New System.Drawing.Point(12, 338)
		Me.fraExtreme.Size = New System.Drawing.Size(420, 118)
		Me.fraExtreme.Name = "fraExtreme"
		Me.fraExtreme.Text = "Pressure (Load) Test"
		'
		'chkExtreme
		'
		Me.chkExtreme.Location = New System.Drawing.Point(10, 18)
		Me.chkExtreme.Size = New System.Drawing.Size(180, 20)
		Me.chkExtreme.Name = "chkExtreme"
		Me.chkExtreme.Text = "Pressure (load) test"
		Me.chkExtreme.TabIndex = 16
		'
		'lblExtremeRange
		'
		Me.lblExtremeRange.Location = New System.Drawing.Point(10, 44)
		Me.lblExtremeRange.Size = New System.Drawing.Size(200, 17)
		Me.lblExtremeRange.Name = "lblExtremeRange"
		Me.lblExtremeRange.Text = "Test Range:"
		'
		'txtExtremeRange
		'
		Me.txtExtremeRange.Location = New System.Drawing.Point(210, 41)
		Me.txtExtremeRange.Size = New System.Drawing.Size(70, 20)
		Me.txtExtremeRange.Name = "txtExtremeRange"
		Me.txtExtremeRange.TabIndex = 17
		'
		'lblExtremeFreq
		'
		Me.lblExtremeFreq.Location = New System.Drawing.Point(10, 68)
		Me.lblExtremeFreq.Size = New System.Drawing.Size(200, 17)
		Me.lblExtremeFreq.Name = "lblExtremeFreq"
		Me.lblExtremeFreq.Text = "Number of Tests:"
		'
		'txtExtremeFreq
		'
		Me.txtExtremeFreq.Location = New System.Drawing.Point(210, 65)
		Me.txtExtremeFreq.Size = New System.Drawing.Size(70, 20)
		Me.txtExtremeFreq.Name = "txtExtremeFreq"
		Me.txtExtremeFreq.TabIndex = 18
		'
		'lblExtremeTime
		'
		Me.lblExtremeTime.Location = New System.Drawing.Point(10, 92)
		Me.lblExtremeTime.Size = New System.Drawing.Size(200, 17)
		Me.lblExtremeTime.Name = "lblExtremeTime"
		Me.lblExtremeTime.Text = "Time of Test (years):"
		'
		'txtExtremeTime
		'
		Me.txtExtremeTime.Location = New System.Drawing.Point(210, 89)
		Me.txtExtremeTime.Size = New System.Drawing.Size(70, 20)
		Me.txtExtremeTime.Name = "txtExtremeTime"
		Me.txtExtremeTime.TabIndex = 19
		'
		'chkSCF
		'
		Me.chkSCF.Location = New System.Drawing.Point(22, 464)
		Me.chkSCF.Size = New System.Drawing.Size(200, 20)
		Me.chkSCF.Name = "chkSCF"
		Me.chkSCF.Text = "Stress concentration factors"
		Me.chkSCF.TabIndex = 20
		'
		'cmdSCF
		'
		Me.cmdSCF.Location = New System.Drawing.Point(230, 462)
		Me.cmdSCF.Size = New System.Drawing.Size(90, 24)
		Me.cmdSCF.Name = "cmdSCF"
		Me.cmdSCF.Text = "SCFs..."
		Me.cmdSCF.TabIndex = 21
		'
		'chkRdmSpm
		'
		Me.chkRdmSpm.Location = New System.Drawing.Point(22, 490)
		Me.chkRdmSpm.Size = New System.Drawing.Size(200, 20)
		Me.chkRdmSpm.Name = "chkRdmSpm"
		Me.chkRdmSpm.Text = "Random spectrum order"
		Me.chkRdmSpm.TabIndex = 22
		'
		'chkSave
		'
		Me.chkSave.Location = New System.Drawing.Point(230, 490)
		Me.chkSave.Size = New System.Drawing.Size(200, 20)
		Me.chkSave.Name = "chkSave"
		Me.chkSave.Text = "Save crack growth files"
		Me.chkSave.TabIndex = 23
		'
		'lblMinersLmt
		'
		Me.lblMinersLmt.Location = New System.Drawing.Point(22, 519)
		Me.lblMinersLmt.Size = New System.Drawing.Size(200, 17)
		Me.lblMinersLmt.Name = "lblMinersLmt"
		Me.lblMinersLmt.Text = "Palmgren-Miner Limit:"
		'
		'txtMinersLmt
		'
		Me.txtMinersLmt.Location = New System.Drawing.Point(222, 516)
		Me.txtMinersLmt.Size = New System.Drawing.Size(70, 20)
		Me.txtMinersLmt.Name = "txtMinersLmt"
		Me.txtMinersLmt.TabIndex = 24
		'
		'cmdOK
		'
		Me.cmdOK.Location = New System.Drawing.Point(12, 548)
		Me.cmdOK.Size = New System.Drawing.Size(88, 25)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Text = "OK"
		Me.cmdOK.TabIndex = 25
		'
		'cmdCancel
		'
		Me.cmdCancel.Location = New System.Drawing.Point(112, 548)
		Me.cmdCancel.Size = New System.Drawing.Size(88, 25)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.TabIndex = 26
		'
		'cmdHelp
		'
		Me.cmdHelp.Location = New System.Drawing.Point(212, 548)
		Me.cmdHelp.Size = New System.Drawing.Size(88, 25)
		Me.cmdHelp.Name = "cmdHelp"
		Me.cmdHelp.Text = "&Help"
		Me.cmdHelp.TabIndex = 27
		Me.fraLimits.Controls.Add(Me.chkLmtDefault)
		Me.fraLimits.Controls.Add(Me.lblGeoLimit)
		Me.fraLimits.Controls.Add(Me.txtGeoLimit)
		Me.fraLimits.Controls.Add(Me.lblTimeLimit)
		Me.fraLimits.Controls.Add(Me.txtTimeLimit)
		Me.fraThresh.Controls.Add(Me.chkThresh)
		Me.fraThresh.Controls.Add(Me.optThreshEq)
		Me.fraThresh.Controls.Add(Me.optThreshManual)
		Me.fraThresh.Controls.Add(Me.lblManualThresh)
		Me.fraThresh.Controls.Add(Me.txtManualThresh)
		Me.fraThresh.Controls.Add(Me.lblMeanLoad)
		Me.fraThresh.Controls.Add(Me.txtMeanLoad)
		Me.fraThresh.Controls.Add(Me.lbl2ndMem)
		Me.fraThresh.Controls.Add(Me.txt2ndMem)
		Me.fraThresh.Controls.Add(Me.lbl2ndBend)
		Me.fraThresh.Controls.Add(Me.txt2ndBend)
		Me.fraRetard.Controls.Add(Me.chkRetard)
		Me.fraRetard.Controls.Add(Me.optRtdAll)
		Me.fraRetard.Controls.Add(Me.optRtdInfreq)
		Me.fraRetard.Controls.Add(Me.lblRtdMnMem)
		Me.fraRetard.Controls.Add(Me.txtRtdMnMem)
		Me.fraRetard.Controls.Add(Me.lblRtdMnBend)
		Me.fraRetard.Controls.Add(Me.txtRtdMnBend)
		Me.fraRetard.Controls.Add(Me.lblRtdParam)
		Me.fraRetard.Controls.Add(Me.txtRtdParam)
		Me.fraExtreme.Controls.Add(Me.chkExtreme)
		Me.fraExtreme.Controls.Add(Me.lblExtremeRange)
		Me.fraExtreme.Controls.Add(Me.txtExtremeRange)
		Me.fraExtreme.Controls.Add(Me.lblExtremeFreq)
		Me.fraExtreme.Controls.Add(Me.txtExtremeFreq)
		Me.fraExtreme.Controls.Add(Me.lblExtremeTime)
		Me.fraExtreme.Controls.Add(Me.txtExtremeTime)
		'
		'frmFtgOpts
		'
		Me.AcceptButton = Me.cmdOK
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(444, 585)
		Me.Controls.Add(Me.fraLimits)
		Me.Controls.Add(Me.fraThresh)
		Me.Controls.Add(Me.fraRetard)
		Me.Controls.Add(Me.fraExtreme)
		Me.Controls.Add(Me.chkSCF)
		Me.Controls.Add(Me.cmdSCF)
		Me.Controls.Add(Me.chkRdmSpm)
		Me.Controls.Add(Me.chkSave)
		Me.Controls.Add(Me.lblMinersLmt)
		Me.Controls.Add(Me.txtMinersLmt)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdHelp)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmFtgOpts"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Fatigue Analysis Options"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGeometryFrac
#Region "Windows Form Designer generated code "
	Public WithEvents fraGeoOpts As System.Windows.Forms.GroupBox
	Public WithEvents optGeoSingle As System.Windows.Forms.RadioButton
	Public WithEvents optGeoFatigue As System.Windows.Forms.RadioButton
	Public WithEvents optGeoCritical As System.Windows.Forms.RadioButton
	Public WithEvents txtCgdFile As System.Windows.Forms.TextBox
	Public WithEvents cmdCgdFile As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.fraGeoOpts = New System.Windows.Forms.GroupBox
		Me.optGeoSingle = New System.Windows.Forms.RadioButton
		Me.optGeoFatigue = New System.Windows.Forms.RadioButton
		Me.optGeoCritical = New System.Windows.Forms.RadioButton
		Me.txtCgdFile = New System.Windows.Forms.TextBox
		Me.cmdCgdFile = New System.Windows.Forms.Button
		Me.fraGeoOpts.SuspendLayout()
		Me.SuspendLayout()
		'
		'fraGeoOpts
		'
		Me.fraGeoOpts.Controls.Add(Me.optGeoSingle)
		Me.fraGeoOpts.Controls.Add(Me.optGeoFatigue)
		Me.fraGeoOpts.Controls.Add(Me.optGeoCritical)
		Me.fraGeoOpts.Controls.Add(Me.txtCgdFile)
		Me.fraGeoOpts.Controls.Add(Me.cmdCgdFile)
		Me.fraGeoOpts.Location = New System.Drawing.Point(12, 259)
		Me.fraGeoOpts.Size = New System.Drawing.Size(288, 116)
		Me.fraGeoOpts.Name = "fraGeoOpts"
		Me.fraGeoOpts.Text = "Geometry Option"
		Me.optGeoSingle.Location = New System.Drawing.Point(10, 18)
		Me.optGeoSingle.Size = New System.Drawing.Size(260, 20)
		Me.optGeoSingle.Name = "optGeoSingle"
		Me.optGeoSingle.Text = "Single Flaw"
		Me.optGeoSingle.TabIndex = 13
		Me.optGeoFatigue.Location = New System.Drawing.Point(10, 40)
		Me.optGeoFatigue.Size = New System.Drawing.Size(260, 20)
		Me.optGeoFatigue.Name = "optGeoFatigue"
		Me.optGeoFatigue.Text = "Crack Growth History (*.cgd)"
		Me.optGeoFatigue.TabIndex = 14
		Me.txtCgdFile.Location = New System.Drawing.Point(28, 62)
		Me.txtCgdFile.Size = New System.Drawing.Size(170, 20)
		Me.txtCgdFile.Name = "txtCgdFile"
		Me.txtCgdFile.ReadOnly = True
		Me.txtCgdFile.TabIndex = 15
		Me.cmdCgdFile.Location = New System.Drawing.Point(204, 60)
		Me.cmdCgdFile.Size = New System.Drawing.Size(76, 24)
		Me.cmdCgdFile.Name = "cmdCgdFile"
		Me.cmdCgdFile.Text = "Browse..."
		Me.cmdCgdFile.TabIndex = 16
		Me.optGeoCritical.Location = New System.Drawing.Point(10, 88)
		Me.optGeoCritical.Size = New System.Drawing.Size(260, 20)
		Me.optGeoCritical.Name = "optGeoCritical"
		Me.optGeoCritical.Text = "Critical Flaw Sizes"
		Me.optGeoCritical.TabIndex = 17
		'
		'frmGeometryFrac
		'
		Me.cmdOK.Location = New System.Drawing.Point(12, 385)
		Me.cmdCancel.Location = New System.Drawing.Point(112, 385)
		Me.cmdHelp.Location = New System.Drawing.Point(212, 385)
		Me.ClientSize = New System.Drawing.Size(314, 422)
		Me.Controls.Add(Me.fraGeoOpts)
		Me.Name = "frmGeometryFrac"
		Me.fraGeoOpts.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class

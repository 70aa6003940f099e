<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGeometry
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
	Public WithEvents lblaDepth As System.Windows.Forms.Label
	Public WithEvents lblcLength As System.Windows.Forms.Label
	Public WithEvents lblEmbedDepthp As System.Windows.Forms.Label
	Public WithEvents lblPipeD As System.Windows.Forms.Label
	Public WithEvents lblWallThick As System.Windows.Forms.Label
	Public WithEvents lblWidth As System.Windows.Forms.Label
	Public WithEvents txtaDepth As System.Windows.Forms.TextBox
	Public WithEvents txtcLength As System.Windows.Forms.TextBox
	Public WithEvents txtEmbedDepthp As System.Windows.Forms.TextBox
	Public WithEvents txtPipeD As System.Windows.Forms.TextBox
	Public WithEvents txtWallThick As System.Windows.Forms.TextBox
	Public WithEvents txtWidth As System.Windows.Forms.TextBox
	Public WithEvents chkPartPen As System.Windows.Forms.CheckBox
	Public WithEvents txtWeldThroat As System.Windows.Forms.TextBox
	Public WithEvents fraFlawLen As System.Windows.Forms.GroupBox
	Public WithEvents optFPShort As System.Windows.Forms.RadioButton
	Public WithEvents optFPLong As System.Windows.Forms.RadioButton
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdHelp As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lblaDepth = New System.Windows.Forms.Label
		Me.lblcLength = New System.Windows.Forms.Label
		Me.lblEmbedDepthp = New System.Windows.Forms.Label
		Me.lblPipeD = New System.Windows.Forms.Label
		Me.lblWallThick = New System.Windows.Forms.Label
		Me.lblWidth = New System.Windows.Forms.Label
		Me.txtaDepth = New System.Windows.Forms.TextBox
		Me.txtcLength = New System.Windows.Forms.TextBox
		Me.txtEmbedDepthp = New System.Windows.Forms.TextBox
		Me.txtPipeD = New System.Windows.Forms.TextBox
		Me.txtWallThick = New System.Windows.Forms.TextBox
		Me.txtWidth = New System.Windows.Forms.TextBox
		Me.chkPartPen = New System.Windows.Forms.CheckBox
		Me.txtWeldThroat = New System.Windows.Forms.TextBox
		Me.fraFlawLen = New System.Windows.Forms.GroupBox
		Me.optFPShort = New System.Windows.Forms.RadioButton
		Me.optFPLong = New System.Windows.Forms.RadioButton
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdHelp = New System.Windows.Forms.Button
		Me.fraFlawLen.SuspendLayout()
		Me.SuspendLayout()
		'
		'labels and boxes, one row each
		'
		Me.lblaDepth.Location = New System.Drawing.Point(12, 15)
		Me.lblaDepth.Size = New System.Drawing.Size(190, 17)
		Me.lblaDepth.Name = "lblaDepth"
		Me.txtaDepth.Location = New System.Drawing.Point(210, 12)
		Me.txtaDepth.Size = New System.Drawing.Size(90, 20)
		Me.txtaDepth.Name = "txtaDepth"
		Me.txtaDepth.TabIndex = 0
		Me.lblcLength.Location = New System.Drawing.Point(12, 43)
		Me.lblcLength.Size = New System.Drawing.Size(190, 17)
		Me.lblcLength.Name = "lblcLength"
		Me.txtcLength.Location = New System.Drawing.Point(210, 40)
		Me.txtcLength.Size = New System.Drawing.Size(90, 20)
		Me.txtcLength.Name = "txtcLength"
		Me.txtcLength.TabIndex = 1
		Me.lblEmbedDepthp.Location = New System.Drawing.Point(12, 71)
		Me.lblEmbedDepthp.Size = New System.Drawing.Size(190, 17)
		Me.lblEmbedDepthp.Name = "lblEmbedDepthp"
		Me.txtEmbedDepthp.Location = New System.Drawing.Point(210, 68)
		Me.txtEmbedDepthp.Size = New System.Drawing.Size(90, 20)
		Me.txtEmbedDepthp.Name = "txtEmbedDepthp"
		Me.txtEmbedDepthp.TabIndex = 2
		Me.lblPipeD.Location = New System.Drawing.Point(12, 99)
		Me.lblPipeD.Size = New System.Drawing.Size(190, 17)
		Me.lblPipeD.Name = "lblPipeD"
		Me.txtPipeD.Location = New System.Drawing.Point(210, 96)
		Me.txtPipeD.Size = New System.Drawing.Size(90, 20)
		Me.txtPipeD.Name = "txtPipeD"
		Me.txtPipeD.TabIndex = 3
		Me.lblWallThick.Location = New System.Drawing.Point(12, 127)
		Me.lblWallThick.Size = New System.Drawing.Size(190, 17)
		Me.lblWallThick.Name = "lblWallThick"
		Me.txtWallThick.Location = New System.Drawing.Point(210, 124)
		Me.txtWallThick.Size = New System.Drawing.Size(90, 20)
		Me.txtWallThick.Name = "txtWallThick"
		Me.txtWallThick.TabIndex = 4
		Me.lblWidth.Location = New System.Drawing.Point(12, 155)
		Me.lblWidth.Size = New System.Drawing.Size(190, 17)
		Me.lblWidth.Name = "lblWidth"
		Me.txtWidth.Location = New System.Drawing.Point(210, 152)
		Me.txtWidth.Size = New System.Drawing.Size(90, 20)
		Me.txtWidth.Name = "txtWidth"
		Me.txtWidth.TabIndex = 5
		Me.chkPartPen.Location = New System.Drawing.Point(12, 180)
		Me.chkPartPen.Size = New System.Drawing.Size(190, 20)
		Me.chkPartPen.Name = "chkPartPen"
		Me.chkPartPen.Text = "Partial Penetration Weld, tw"
		Me.chkPartPen.TabIndex = 6
		Me.txtWeldThroat.Location = New System.Drawing.Point(210, 180)
		Me.txtWeldThroat.Size = New System.Drawing.Size(90, 20)
		Me.txtWeldThroat.Name = "txtWeldThroat"
		Me.txtWeldThroat.TabIndex = 7
		'
		'fraFlawLen
		'
		Me.fraFlawLen.Controls.Add(Me.optFPShort)
		Me.fraFlawLen.Controls.Add(Me.optFPLong)
		Me.fraFlawLen.Location = New System.Drawing.Point(12, 208)
		Me.fraFlawLen.Size = New System.Drawing.Size(288, 45)
		Me.fraFlawLen.Name = "fraFlawLen"
		Me.fraFlawLen.Text = "Surface Flaw"
		Me.optFPShort.Location = New System.Drawing.Point(10, 18)
		Me.optFPShort.Size = New System.Drawing.Size(138, 20)
		Me.optFPShort.Name = "optFPShort"
		Me.optFPShort.Text = "Short Surface Flaw"
		Me.optFPShort.TabIndex = 8
		Me.optFPLong.Location = New System.Drawing.Point(150, 18)
		Me.optFPLong.Size = New System.Drawing.Size(130, 20)
		Me.optFPLong.Name = "optFPLong"
		Me.optFPLong.Text = "Long Surface Flaw"
		Me.optFPLong.TabIndex = 9
		'
		'buttons
		'
		Me.cmdOK.Location = New System.Drawing.Point(12, 265)
		Me.cmdOK.Size = New System.Drawing.Size(88, 25)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Text = "OK"
		Me.cmdOK.TabIndex = 10
		Me.cmdCancel.Location = New System.Drawing.Point(112, 265)
		Me.cmdCancel.Size = New System.Drawing.Size(88, 25)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.TabIndex = 11
		Me.cmdHelp.Location = New System.Drawing.Point(212, 265)
		Me.cmdHelp.Size = New System.Drawing.Size(88, 25)
		Me.cmdHelp.Name = "cmdHelp"
		Me.cmdHelp.Text = "&Help"
		Me.cmdHelp.TabIndex = 12
		'
		'frmGeometry
		'
		Me.AcceptButton = Me.cmdOK
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(314, 302)
		Me.Controls.Add(Me.lblaDepth)
		Me.Controls.Add(Me.txtaDepth)
		Me.Controls.Add(Me.lblcLength)
		Me.Controls.Add(Me.txtcLength)
		Me.Controls.Add(Me.lblEmbedDepthp)
		Me.Controls.Add(Me.txtEmbedDepthp)
		Me.Controls.Add(Me.lblPipeD)
		Me.Controls.Add(Me.txtPipeD)
		Me.Controls.Add(Me.lblWallThick)
		Me.Controls.Add(Me.txtWallThick)
		Me.Controls.Add(Me.lblWidth)
		Me.Controls.Add(Me.txtWidth)
		Me.Controls.Add(Me.chkPartPen)
		Me.Controls.Add(Me.txtWeldThroat)
		Me.Controls.Add(Me.fraFlawLen)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdHelp)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmGeometry"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Geometry"
		Me.fraFlawLen.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class

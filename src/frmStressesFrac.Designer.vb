<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStressesFrac
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents cmdCSLocalStress As System.Windows.Forms.Button
	Public WithEvents optLocalStress_1 As System.Windows.Forms.RadioButton
    Public WithEvents fraCSIntP As System.Windows.Forms.GroupBox
	Public WithEvents optMaxPipeIntP As System.Windows.Forms.RadioButton
	Public WithEvents txtMaxLoad As System.Windows.Forms.TextBox
	Public WithEvents chkCSIntPLoad As System.Windows.Forms.CheckBox
	Public WithEvents lblMaxLoadUnits As System.Windows.Forms.Label
	Public WithEvents lblPercent As System.Windows.Forms.Label
	Public WithEvents lblpressureStress As System.Windows.Forms.Label
	Public WithEvents optInSurface As System.Windows.Forms.RadioButton
	Public WithEvents optOutSurface As System.Windows.Forms.RadioButton
	Public WithEvents cmdFPLocalStress As System.Windows.Forms.Button
	Public WithEvents cmdFPAppliedStress As System.Windows.Forms.Button
	Public WithEvents optAppliedLoad As System.Windows.Forms.RadioButton
	Public WithEvents optLocalStress_0 As System.Windows.Forms.RadioButton
    Public WithEvents Frame2 As System.Windows.Forms.Panel
    Public WithEvents fraFPOrCSLoad As System.Windows.Forms.GroupBox
    Public WithEvents fraSurface As System.Windows.Forms.Panel
    Public WithEvents chkFPorCSMech As System.Windows.Forms.CheckBox
    Public WithEvents lblFPorCS As System.Windows.Forms.Label
	Public WithEvents txtQm As System.Windows.Forms.TextBox
    Public WithEvents frmLoadInputOpts As System.Windows.Forms.GroupBox
	Public WithEvents optProofLdAFTER As System.Windows.Forms.RadioButton
	Public WithEvents optProofLdPRIOR As System.Windows.Forms.RadioButton
	Public WithEvents txtQb As System.Windows.Forms.TextBox
    Public WithEvents fraSSOpts As System.Windows.Forms.GroupBox
	Public WithEvents chkProofLd As System.Windows.Forms.CheckBox
	Public WithEvents chkPostWeldHeat As System.Windows.Forms.CheckBox
	Public WithEvents txtProofLoad As System.Windows.Forms.TextBox
	Public WithEvents lblProofPercent As System.Windows.Forms.Label
	Public WithEvents lblProofLoad As System.Windows.Forms.Label
	Public WithEvents lblProofLoadUnits As System.Windows.Forms.Label
	Public WithEvents lblQm As System.Windows.Forms.Label
    Public WithEvents fraSecondStresses As System.Windows.Forms.GroupBox
	Public WithEvents lblQb As System.Windows.Forms.Label
	Public WithEvents lblQmUnits As System.Windows.Forms.Label
	Public WithEvents lblQbUnits As System.Windows.Forms.Label
    Public WithEvents fraSS As System.Windows.Forms.GroupBox
    Public WithEvents chkIncludeSS As System.Windows.Forms.CheckBox
    Public WithEvents cmdReCalc_SS As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStressesFrac))
        Me.cmdCSLocalStress = New System.Windows.Forms.Button
        Me.optLocalStress_1 = New System.Windows.Forms.RadioButton
        Me.fraCSIntP = New System.Windows.Forms.GroupBox
        Me.optMaxPipeIntP = New System.Windows.Forms.RadioButton
        Me.txtMaxLoad = New System.Windows.Forms.TextBox
        Me.chkCSIntPLoad = New System.Windows.Forms.CheckBox
        Me.lblMaxLoadUnits = New System.Windows.Forms.Label
        Me.lblPercent = New System.Windows.Forms.Label
        Me.lblpressureStress = New System.Windows.Forms.Label
        Me.optInSurface = New System.Windows.Forms.RadioButton
        Me.optOutSurface = New System.Windows.Forms.RadioButton
        Me.cmdFPLocalStress = New System.Windows.Forms.Button
        Me.cmdFPAppliedStress = New System.Windows.Forms.Button
        Me.optAppliedLoad = New System.Windows.Forms.RadioButton
        Me.optLocalStress_0 = New System.Windows.Forms.RadioButton
        Me.Frame2 = New System.Windows.Forms.Panel
        Me.fraFPOrCSLoad = New System.Windows.Forms.GroupBox
        Me.fraSurface = New System.Windows.Forms.Panel
        Me.chkFPorCSMech = New System.Windows.Forms.CheckBox
        Me.lblFPorCS = New System.Windows.Forms.Label
        Me.txtQm = New System.Windows.Forms.TextBox
        Me.frmLoadInputOpts = New System.Windows.Forms.GroupBox
        Me.optProofLdAFTER = New System.Windows.Forms.RadioButton
        Me.optProofLdPRIOR = New System.Windows.Forms.RadioButton
        Me.txtQb = New System.Windows.Forms.TextBox
        Me.fraSSOpts = New System.Windows.Forms.GroupBox
        Me.chkProofLd = New System.Windows.Forms.CheckBox
        Me.chkPostWeldHeat = New System.Windows.Forms.CheckBox
        Me.txtProofLoad = New System.Windows.Forms.TextBox
        Me.lblProofPercent = New System.Windows.Forms.Label
        Me.lblProofLoad = New System.Windows.Forms.Label
        Me.lblProofLoadUnits = New System.Windows.Forms.Label
        Me.lblQm = New System.Windows.Forms.Label
        Me.fraSecondStresses = New System.Windows.Forms.GroupBox
        Me.lblQb = New System.Windows.Forms.Label
        Me.lblQmUnits = New System.Windows.Forms.Label
        Me.lblQbUnits = New System.Windows.Forms.Label
        Me.fraSS = New System.Windows.Forms.GroupBox
        Me.chkIncludeSS = New System.Windows.Forms.CheckBox
        Me.cmdReCalc_SS = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.fraCSIntP.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.fraFPOrCSLoad.SuspendLayout()
        Me.fraSurface.SuspendLayout()
        Me.frmLoadInputOpts.SuspendLayout()
        Me.fraSSOpts.SuspendLayout()
        Me.fraSecondStresses.SuspendLayout()
        Me.fraSS.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCSLocalStress
        '
        Me.cmdCSLocalStress.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCSLocalStress.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCSLocalStress.Enabled = False
        Me.cmdCSLocalStress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCSLocalStress.Location = New System.Drawing.Point(200, 94)
        Me.cmdCSLocalStress.Name = "cmdCSLocalStress"
        Me.cmdCSLocalStress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCSLocalStress.Size = New System.Drawing.Size(81, 20)
        Me.cmdCSLocalStress.TabIndex = 36
        Me.cmdCSLocalStress.Text = "Review Inputs"
        Me.cmdCSLocalStress.UseVisualStyleBackColor = False
        '
        'optLocalStress_1
        '
        Me.optLocalStress_1.BackColor = System.Drawing.SystemColors.Control
        Me.optLocalStress_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optLocalStress_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLocalStress_1.Location = New System.Drawing.Point(24, 96)
        Me.optLocalStress_1.Name = "optLocalStress_1"
        Me.optLocalStress_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optLocalStress_1.Size = New System.Drawing.Size(169, 18)
        Me.optLocalStress_1.TabIndex = 7
        Me.optLocalStress_1.TabStop = True
        Me.optLocalStress_1.Text = "Input Local Stress Values"
        Me.optLocalStress_1.UseVisualStyleBackColor = False
        '
        'fraCSIntP
        '
        Me.fraCSIntP.BackColor = System.Drawing.SystemColors.Control
        Me.fraCSIntP.Controls.Add(Me.cmdCSLocalStress)
        Me.fraCSIntP.Controls.Add(Me.optLocalStress_1)
        Me.fraCSIntP.Controls.Add(Me.optMaxPipeIntP)
        Me.fraCSIntP.Controls.Add(Me.txtMaxLoad)
        Me.fraCSIntP.Controls.Add(Me.chkCSIntPLoad)
        Me.fraCSIntP.Controls.Add(Me.lblMaxLoadUnits)
        Me.fraCSIntP.Controls.Add(Me.lblPercent)
        Me.fraCSIntP.Controls.Add(Me.lblpressureStress)
        Me.fraCSIntP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCSIntP.Location = New System.Drawing.Point(8, 24)
        Me.fraCSIntP.Name = "fraCSIntP"
        Me.fraCSIntP.Padding = New System.Windows.Forms.Padding(0)
        Me.fraCSIntP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraCSIntP.Size = New System.Drawing.Size(373, 121)
        Me.fraCSIntP.TabIndex = 1
        Me.fraCSIntP.TabStop = False
        Me.fraCSIntP.Text = "Curved Shell under  internal pressure loading"
        '
        'optMaxPipeIntP
        '
        Me.optMaxPipeIntP.BackColor = System.Drawing.SystemColors.Control
        Me.optMaxPipeIntP.Checked = True
        Me.optMaxPipeIntP.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMaxPipeIntP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMaxPipeIntP.Location = New System.Drawing.Point(24, 48)
        Me.optMaxPipeIntP.Name = "optMaxPipeIntP"
        Me.optMaxPipeIntP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMaxPipeIntP.Size = New System.Drawing.Size(207, 17)
        Me.optMaxPipeIntP.TabIndex = 3
        Me.optMaxPipeIntP.TabStop = True
        Me.optMaxPipeIntP.Text = "Maximum Pipe Internal Pressure:"
        Me.optMaxPipeIntP.UseVisualStyleBackColor = False
        '
        'txtMaxLoad
        '
        Me.txtMaxLoad.AcceptsReturn = True
        Me.txtMaxLoad.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxLoad.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxLoad.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxLoad.Location = New System.Drawing.Point(237, 47)
        Me.txtMaxLoad.MaxLength = 0
        Me.txtMaxLoad.Name = "txtMaxLoad"
        Me.txtMaxLoad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMaxLoad.Size = New System.Drawing.Size(57, 20)
        Me.txtMaxLoad.TabIndex = 4
        Me.txtMaxLoad.Text = "0"
        Me.txtMaxLoad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkCSIntPLoad
        '
        Me.chkCSIntPLoad.BackColor = System.Drawing.SystemColors.Control
        Me.chkCSIntPLoad.Checked = True
        Me.chkCSIntPLoad.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCSIntPLoad.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCSIntPLoad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCSIntPLoad.Location = New System.Drawing.Point(8, 24)
        Me.chkCSIntPLoad.Name = "chkCSIntPLoad"
        Me.chkCSIntPLoad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCSIntPLoad.Size = New System.Drawing.Size(305, 17)
        Me.chkCSIntPLoad.TabIndex = 2
        Me.chkCSIntPLoad.Text = "Curved Shell under internal pressure loading"
        Me.chkCSIntPLoad.UseVisualStyleBackColor = False
        '
        'lblMaxLoadUnits
        '
        Me.lblMaxLoadUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxLoadUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxLoadUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxLoadUnits.Location = New System.Drawing.Point(301, 48)
        Me.lblMaxLoadUnits.Name = "lblMaxLoadUnits"
        Me.lblMaxLoadUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxLoadUnits.Size = New System.Drawing.Size(33, 17)
        Me.lblMaxLoadUnits.TabIndex = 5
        Me.lblMaxLoadUnits.Text = "kPa"
        '
        'lblPercent
        '
        Me.lblPercent.BackColor = System.Drawing.SystemColors.Control
        Me.lblPercent.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPercent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPercent.Location = New System.Drawing.Point(26, 68)
        Me.lblPercent.Name = "lblPercent"
        Me.lblPercent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPercent.Size = New System.Drawing.Size(344, 21)
        Me.lblPercent.TabIndex = 6
        Me.lblPercent.Text = "Internal pressure generates a stress of X% of Yield."
        '
        'lblpressureStress
        '
        Me.lblpressureStress.BackColor = System.Drawing.SystemColors.Control
        Me.lblpressureStress.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblpressureStress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblpressureStress.Location = New System.Drawing.Point(32, 48)
        Me.lblpressureStress.Name = "lblpressureStress"
        Me.lblpressureStress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblpressureStress.Size = New System.Drawing.Size(177, 17)
        Me.lblpressureStress.TabIndex = 31
        Me.lblpressureStress.Text = "Maximum Pipe Internal Pressure:"
        '
        'optInSurface
        '
        Me.optInSurface.BackColor = System.Drawing.SystemColors.Control
        Me.optInSurface.Cursor = System.Windows.Forms.Cursors.Default
        Me.optInSurface.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optInSurface.Location = New System.Drawing.Point(136, -4)
        Me.optInSurface.Name = "optInSurface"
        Me.optInSurface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optInSurface.Size = New System.Drawing.Size(98, 21)
        Me.optInSurface.TabIndex = 11
        Me.optInSurface.TabStop = True
        Me.optInSurface.Text = "Inner Surface"
        Me.optInSurface.UseVisualStyleBackColor = False
        '
        'optOutSurface
        '
        Me.optOutSurface.BackColor = System.Drawing.SystemColors.Control
        Me.optOutSurface.Checked = True
        Me.optOutSurface.Cursor = System.Windows.Forms.Cursors.Default
        Me.optOutSurface.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOutSurface.Location = New System.Drawing.Point(0, -4)
        Me.optOutSurface.Name = "optOutSurface"
        Me.optOutSurface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optOutSurface.Size = New System.Drawing.Size(111, 21)
        Me.optOutSurface.TabIndex = 10
        Me.optOutSurface.TabStop = True
        Me.optOutSurface.Text = "Outer Surface"
        Me.optOutSurface.UseVisualStyleBackColor = False
        '
        'cmdFPLocalStress
        '
        Me.cmdFPLocalStress.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFPLocalStress.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFPLocalStress.Enabled = False
        Me.cmdFPLocalStress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFPLocalStress.Location = New System.Drawing.Point(192, 30)
        Me.cmdFPLocalStress.Name = "cmdFPLocalStress"
        Me.cmdFPLocalStress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFPLocalStress.Size = New System.Drawing.Size(81, 20)
        Me.cmdFPLocalStress.TabIndex = 38
        Me.cmdFPLocalStress.Text = "Review Inputs"
        Me.cmdFPLocalStress.UseVisualStyleBackColor = False
        '
        'cmdFPAppliedStress
        '
        Me.cmdFPAppliedStress.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFPAppliedStress.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFPAppliedStress.Enabled = False
        Me.cmdFPAppliedStress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFPAppliedStress.Location = New System.Drawing.Point(192, 4)
        Me.cmdFPAppliedStress.Name = "cmdFPAppliedStress"
        Me.cmdFPAppliedStress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFPAppliedStress.Size = New System.Drawing.Size(81, 20)
        Me.cmdFPAppliedStress.TabIndex = 37
        Me.cmdFPAppliedStress.Text = "Review Inputs"
        Me.cmdFPAppliedStress.UseVisualStyleBackColor = False
        '
        'optAppliedLoad
        '
        Me.optAppliedLoad.BackColor = System.Drawing.SystemColors.Control
        Me.optAppliedLoad.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAppliedLoad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAppliedLoad.Location = New System.Drawing.Point(6, 6)
        Me.optAppliedLoad.Name = "optAppliedLoad"
        Me.optAppliedLoad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAppliedLoad.Size = New System.Drawing.Size(180, 18)
        Me.optAppliedLoad.TabIndex = 12
        Me.optAppliedLoad.TabStop = True
        Me.optAppliedLoad.Text = "Input Applied Loading Values"
        Me.optAppliedLoad.UseVisualStyleBackColor = False
        '
        'optLocalStress_0
        '
        Me.optLocalStress_0.BackColor = System.Drawing.SystemColors.Control
        Me.optLocalStress_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.optLocalStress_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLocalStress_0.Location = New System.Drawing.Point(6, 32)
        Me.optLocalStress_0.Name = "optLocalStress_0"
        Me.optLocalStress_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optLocalStress_0.Size = New System.Drawing.Size(179, 18)
        Me.optLocalStress_0.TabIndex = 13
        Me.optLocalStress_0.TabStop = True
        Me.optLocalStress_0.Text = "Input Local Stress Values"
        Me.optLocalStress_0.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.cmdFPLocalStress)
        Me.Frame2.Controls.Add(Me.cmdFPAppliedStress)
        Me.Frame2.Controls.Add(Me.optAppliedLoad)
        Me.Frame2.Controls.Add(Me.optLocalStress_0)
        Me.Frame2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 80)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(289, 57)
        Me.Frame2.TabIndex = 35
        Me.Frame2.Text = "Frame2"
        '
        'fraFPOrCSLoad
        '
        Me.fraFPOrCSLoad.BackColor = System.Drawing.SystemColors.Control
        Me.fraFPOrCSLoad.Controls.Add(Me.Frame2)
        Me.fraFPOrCSLoad.Controls.Add(Me.fraSurface)
        Me.fraFPOrCSLoad.Controls.Add(Me.chkFPorCSMech)
        Me.fraFPOrCSLoad.Controls.Add(Me.lblFPorCS)
        Me.fraFPOrCSLoad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraFPOrCSLoad.Location = New System.Drawing.Point(8, 152)
        Me.fraFPOrCSLoad.Name = "fraFPOrCSLoad"
        Me.fraFPOrCSLoad.Padding = New System.Windows.Forms.Padding(0)
        Me.fraFPOrCSLoad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraFPOrCSLoad.Size = New System.Drawing.Size(373, 145)
        Me.fraFPOrCSLoad.TabIndex = 8
        Me.fraFPOrCSLoad.TabStop = False
        Me.fraFPOrCSLoad.Text = "Flat Plate or Combined Curved Shell Loading"
        '
        'fraSurface
        '
        Me.fraSurface.BackColor = System.Drawing.SystemColors.Control
        Me.fraSurface.Controls.Add(Me.optInSurface)
        Me.fraSurface.Controls.Add(Me.optOutSurface)
        Me.fraSurface.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraSurface.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSurface.Location = New System.Drawing.Point(64, 60)
        Me.fraSurface.Name = "fraSurface"
        Me.fraSurface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraSurface.Size = New System.Drawing.Size(296, 21)
        Me.fraSurface.TabIndex = 33
        '
        'chkFPorCSMech
        '
        Me.chkFPorCSMech.BackColor = System.Drawing.SystemColors.Control
        Me.chkFPorCSMech.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFPorCSMech.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkFPorCSMech.Location = New System.Drawing.Point(8, 24)
        Me.chkFPorCSMech.Name = "chkFPorCSMech"
        Me.chkFPorCSMech.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFPorCSMech.Size = New System.Drawing.Size(185, 17)
        Me.chkFPorCSMech.TabIndex = 9
        Me.chkFPorCSMech.Text = "Flat Plate section, or"
        Me.chkFPorCSMech.UseVisualStyleBackColor = False
        '
        'lblFPorCS
        '
        Me.lblFPorCS.BackColor = System.Drawing.SystemColors.Control
        Me.lblFPorCS.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFPorCS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFPorCS.Location = New System.Drawing.Point(24, 40)
        Me.lblFPorCS.Name = "lblFPorCS"
        Me.lblFPorCS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFPorCS.Size = New System.Drawing.Size(289, 17)
        Me.lblFPorCS.TabIndex = 39
        Me.lblFPorCS.Text = "Curved Shell under internal pressure and mechanical load"
        '
        'txtQm
        '
        Me.txtQm.AcceptsReturn = True
        Me.txtQm.BackColor = System.Drawing.SystemColors.Window
        Me.txtQm.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtQm.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtQm.Location = New System.Drawing.Point(224, 29)
        Me.txtQm.MaxLength = 0
        Me.txtQm.Name = "txtQm"
        Me.txtQm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtQm.Size = New System.Drawing.Size(73, 20)
        Me.txtQm.TabIndex = 24
        Me.txtQm.Text = "0"
        Me.txtQm.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmLoadInputOpts
        '
        Me.frmLoadInputOpts.BackColor = System.Drawing.SystemColors.Control
        Me.frmLoadInputOpts.Controls.Add(Me.fraFPOrCSLoad)
        Me.frmLoadInputOpts.Controls.Add(Me.fraCSIntP)
        Me.frmLoadInputOpts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmLoadInputOpts.Location = New System.Drawing.Point(12, 12)
        Me.frmLoadInputOpts.Name = "frmLoadInputOpts"
        Me.frmLoadInputOpts.Padding = New System.Windows.Forms.Padding(0)
        Me.frmLoadInputOpts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmLoadInputOpts.Size = New System.Drawing.Size(397, 315)
        Me.frmLoadInputOpts.TabIndex = 35
        Me.frmLoadInputOpts.TabStop = False
        Me.frmLoadInputOpts.Text = "Primary Stresses"
        '
        'optProofLdAFTER
        '
        Me.optProofLdAFTER.BackColor = System.Drawing.SystemColors.Control
        Me.optProofLdAFTER.Cursor = System.Windows.Forms.Cursors.Default
        Me.optProofLdAFTER.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optProofLdAFTER.Location = New System.Drawing.Point(24, 48)
        Me.optProofLdAFTER.Name = "optProofLdAFTER"
        Me.optProofLdAFTER.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optProofLdAFTER.Size = New System.Drawing.Size(172, 17)
        Me.optProofLdAFTER.TabIndex = 42
        Me.optProofLdAFTER.TabStop = True
        Me.optProofLdAFTER.Text = "AFTER crack initiation"
        Me.optProofLdAFTER.UseVisualStyleBackColor = False
        '
        'optProofLdPRIOR
        '
        Me.optProofLdPRIOR.BackColor = System.Drawing.SystemColors.Control
        Me.optProofLdPRIOR.Cursor = System.Windows.Forms.Cursors.Default
        Me.optProofLdPRIOR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optProofLdPRIOR.Location = New System.Drawing.Point(202, 48)
        Me.optProofLdPRIOR.Name = "optProofLdPRIOR"
        Me.optProofLdPRIOR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optProofLdPRIOR.Size = New System.Drawing.Size(145, 17)
        Me.optProofLdPRIOR.TabIndex = 41
        Me.optProofLdPRIOR.TabStop = True
        Me.optProofLdPRIOR.Text = "PRIOR to crack initiation"
        Me.optProofLdPRIOR.UseVisualStyleBackColor = False
        '
        'txtQb
        '
        Me.txtQb.AcceptsReturn = True
        Me.txtQb.BackColor = System.Drawing.SystemColors.Window
        Me.txtQb.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtQb.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtQb.Location = New System.Drawing.Point(224, 49)
        Me.txtQb.MaxLength = 0
        Me.txtQb.Name = "txtQb"
        Me.txtQb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtQb.Size = New System.Drawing.Size(73, 20)
        Me.txtQb.TabIndex = 27
        Me.txtQb.Text = "0"
        Me.txtQb.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'fraSSOpts
        '
        Me.fraSSOpts.BackColor = System.Drawing.SystemColors.Control
        Me.fraSSOpts.Controls.Add(Me.optProofLdAFTER)
        Me.fraSSOpts.Controls.Add(Me.optProofLdPRIOR)
        Me.fraSSOpts.Controls.Add(Me.chkProofLd)
        Me.fraSSOpts.Controls.Add(Me.chkPostWeldHeat)
        Me.fraSSOpts.Controls.Add(Me.txtProofLoad)
        Me.fraSSOpts.Controls.Add(Me.lblProofPercent)
        Me.fraSSOpts.Controls.Add(Me.lblProofLoad)
        Me.fraSSOpts.Controls.Add(Me.lblProofLoadUnits)
        Me.fraSSOpts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSSOpts.Location = New System.Drawing.Point(8, 48)
        Me.fraSSOpts.Name = "fraSSOpts"
        Me.fraSSOpts.Padding = New System.Windows.Forms.Padding(0)
        Me.fraSSOpts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraSSOpts.Size = New System.Drawing.Size(373, 153)
        Me.fraSSOpts.TabIndex = 16
        Me.fraSSOpts.TabStop = False
        Me.fraSSOpts.Text = "Automated Secondary Stress Calculation Options"
        '
        'chkProofLd
        '
        Me.chkProofLd.BackColor = System.Drawing.SystemColors.Control
        Me.chkProofLd.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkProofLd.Enabled = False
        Me.chkProofLd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkProofLd.Location = New System.Drawing.Point(8, 24)
        Me.chkProofLd.Name = "chkProofLd"
        Me.chkProofLd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkProofLd.Size = New System.Drawing.Size(297, 19)
        Me.chkProofLd.TabIndex = 40
        Me.chkProofLd.Text = "The structure was proof loaded:"
        Me.chkProofLd.UseVisualStyleBackColor = False
        '
        'chkPostWeldHeat
        '
        Me.chkPostWeldHeat.BackColor = System.Drawing.SystemColors.Control
        Me.chkPostWeldHeat.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPostWeldHeat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPostWeldHeat.Location = New System.Drawing.Point(8, 120)
        Me.chkPostWeldHeat.Name = "chkPostWeldHeat"
        Me.chkPostWeldHeat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPostWeldHeat.Size = New System.Drawing.Size(347, 25)
        Me.chkPostWeldHeat.TabIndex = 21
        Me.chkPostWeldHeat.Text = "A post weld heat treatment (PWHT) was performed."
        Me.chkPostWeldHeat.UseVisualStyleBackColor = False
        '
        'txtProofLoad
        '
        Me.txtProofLoad.AcceptsReturn = True
        Me.txtProofLoad.BackColor = System.Drawing.SystemColors.Window
        Me.txtProofLoad.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtProofLoad.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtProofLoad.Location = New System.Drawing.Point(224, 72)
        Me.txtProofLoad.MaxLength = 0
        Me.txtProofLoad.Name = "txtProofLoad"
        Me.txtProofLoad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtProofLoad.Size = New System.Drawing.Size(57, 20)
        Me.txtProofLoad.TabIndex = 18
        Me.txtProofLoad.Text = "0"
        Me.txtProofLoad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblProofPercent
        '
        Me.lblProofPercent.BackColor = System.Drawing.SystemColors.Control
        Me.lblProofPercent.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProofPercent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProofPercent.Location = New System.Drawing.Point(16, 93)
        Me.lblProofPercent.Name = "lblProofPercent"
        Me.lblProofPercent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProofPercent.Size = New System.Drawing.Size(339, 17)
        Me.lblProofPercent.TabIndex = 20
        Me.lblProofPercent.Text = "The stress is X% of the yield value."
        '
        'lblProofLoad
        '
        Me.lblProofLoad.BackColor = System.Drawing.SystemColors.Control
        Me.lblProofLoad.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProofLoad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProofLoad.Location = New System.Drawing.Point(16, 73)
        Me.lblProofLoad.Name = "lblProofLoad"
        Me.lblProofLoad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProofLoad.Size = New System.Drawing.Size(202, 19)
        Me.lblProofLoad.TabIndex = 17
        Me.lblProofLoad.Text = "Magnitude of the proof load:"
        '
        'lblProofLoadUnits
        '
        Me.lblProofLoadUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblProofLoadUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProofLoadUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProofLoadUnits.Location = New System.Drawing.Point(288, 73)
        Me.lblProofLoadUnits.Name = "lblProofLoadUnits"
        Me.lblProofLoadUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProofLoadUnits.Size = New System.Drawing.Size(33, 17)
        Me.lblProofLoadUnits.TabIndex = 19
        Me.lblProofLoadUnits.Text = "kPa"
        '
        'lblQm
        '
        Me.lblQm.BackColor = System.Drawing.SystemColors.Control
        Me.lblQm.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQm.Location = New System.Drawing.Point(24, 29)
        Me.lblQm.Name = "lblQm"
        Me.lblQm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblQm.Size = New System.Drawing.Size(194, 20)
        Me.lblQm.TabIndex = 23
        Me.lblQm.Text = "Secondary Membrane, Qm:"
        '
        'fraSecondStresses
        '
        Me.fraSecondStresses.BackColor = System.Drawing.SystemColors.Control
        Me.fraSecondStresses.Controls.Add(Me.txtQm)
        Me.fraSecondStresses.Controls.Add(Me.txtQb)
        Me.fraSecondStresses.Controls.Add(Me.lblQm)
        Me.fraSecondStresses.Controls.Add(Me.lblQb)
        Me.fraSecondStresses.Controls.Add(Me.lblQmUnits)
        Me.fraSecondStresses.Controls.Add(Me.lblQbUnits)
        Me.fraSecondStresses.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSecondStresses.Location = New System.Drawing.Point(8, 216)
        Me.fraSecondStresses.Name = "fraSecondStresses"
        Me.fraSecondStresses.Padding = New System.Windows.Forms.Padding(0)
        Me.fraSecondStresses.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraSecondStresses.Size = New System.Drawing.Size(347, 81)
        Me.fraSecondStresses.TabIndex = 22
        Me.fraSecondStresses.TabStop = False
        Me.fraSecondStresses.Text = "Secondary Stresses"
        '
        'lblQb
        '
        Me.lblQb.BackColor = System.Drawing.SystemColors.Control
        Me.lblQb.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQb.Location = New System.Drawing.Point(24, 49)
        Me.lblQb.Name = "lblQb"
        Me.lblQb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblQb.Size = New System.Drawing.Size(194, 24)
        Me.lblQb.TabIndex = 26
        Me.lblQb.Text = "Secondary Bending, Qb:"
        '
        'lblQmUnits
        '
        Me.lblQmUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblQmUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQmUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQmUnits.Location = New System.Drawing.Point(304, 30)
        Me.lblQmUnits.Name = "lblQmUnits"
        Me.lblQmUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblQmUnits.Size = New System.Drawing.Size(33, 17)
        Me.lblQmUnits.TabIndex = 25
        Me.lblQmUnits.Text = "MPa"
        '
        'lblQbUnits
        '
        Me.lblQbUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblQbUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQbUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQbUnits.Location = New System.Drawing.Point(304, 50)
        Me.lblQbUnits.Name = "lblQbUnits"
        Me.lblQbUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblQbUnits.Size = New System.Drawing.Size(33, 17)
        Me.lblQbUnits.TabIndex = 28
        Me.lblQbUnits.Text = "MPa"
        '
        'fraSS
        '
        Me.fraSS.BackColor = System.Drawing.SystemColors.Control
        Me.fraSS.Controls.Add(Me.fraSecondStresses)
        Me.fraSS.Controls.Add(Me.fraSSOpts)
        Me.fraSS.Controls.Add(Me.chkIncludeSS)
        Me.fraSS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSS.Location = New System.Drawing.Point(422, 12)
        Me.fraSS.Name = "fraSS"
        Me.fraSS.Padding = New System.Windows.Forms.Padding(0)
        Me.fraSS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraSS.Size = New System.Drawing.Size(384, 315)
        Me.fraSS.TabIndex = 36
        Me.fraSS.TabStop = False
        Me.fraSS.Text = "Secondary Stresses"
        '
        'chkIncludeSS
        '
        Me.chkIncludeSS.BackColor = System.Drawing.SystemColors.Control
        Me.chkIncludeSS.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIncludeSS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIncludeSS.Location = New System.Drawing.Point(8, 24)
        Me.chkIncludeSS.Name = "chkIncludeSS"
        Me.chkIncludeSS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIncludeSS.Size = New System.Drawing.Size(297, 17)
        Me.chkIncludeSS.TabIndex = 15
        Me.chkIncludeSS.Text = "INCLUDE SECONDARY STRESSES"
        Me.chkIncludeSS.UseVisualStyleBackColor = False
        '
        'cmdReCalc_SS
        '
        Me.cmdReCalc_SS.BackColor = System.Drawing.SystemColors.Control
        Me.cmdReCalc_SS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdReCalc_SS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdReCalc_SS.Location = New System.Drawing.Point(463, 337)
        Me.cmdReCalc_SS.Name = "cmdReCalc_SS"
        Me.cmdReCalc_SS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReCalc_SS.Size = New System.Drawing.Size(193, 25)
        Me.cmdReCalc_SS.TabIndex = 37
        Me.cmdReCalc_SS.Text = "Recalculate secondary stresses"
        Me.cmdReCalc_SS.UseVisualStyleBackColor = False
        Me.cmdReCalc_SS.Visible = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(183, 337)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 38
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(275, 337)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 39
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(367, 337)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(73, 25)
        Me.cmdHelp.TabIndex = 40
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'frmStressesFrac
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(839, 378)
        Me.Controls.Add(Me.frmLoadInputOpts)
        Me.Controls.Add(Me.fraSS)
        Me.Controls.Add(Me.cmdReCalc_SS)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdHelp)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmStressesFrac"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Define Stresses"
        Me.fraCSIntP.ResumeLayout(False)
        Me.fraCSIntP.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.fraFPOrCSLoad.ResumeLayout(False)
        Me.fraSurface.ResumeLayout(False)
        Me.frmLoadInputOpts.ResumeLayout(False)
        Me.fraSSOpts.ResumeLayout(False)
        Me.fraSSOpts.PerformLayout()
        Me.fraSecondStresses.ResumeLayout(False)
        Me.fraSecondStresses.PerformLayout()
        Me.fraSS.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class

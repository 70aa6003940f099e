<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStresses
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents cmdStressFile As System.Windows.Forms.Button
    Public WithEvents txtBendingFunc As System.Windows.Forms.TextBox
    Public WithEvents txtMembraneFunc As System.Windows.Forms.TextBox
    Public WithEvents fraTFs As System.Windows.Forms.GroupBox
    Public WithEvents OptFileReadStresses As System.Windows.Forms.RadioButton
    Public WithEvents optFormStress As System.Windows.Forms.RadioButton
    Public WithEvents optPipeFormulation As System.Windows.Forms.RadioButton
    Public WithEvents lblLoad As System.Windows.Forms.Label
    Public WithEvents lblStressFile As System.Windows.Forms.Label
    Public WithEvents lblDelta2 As System.Windows.Forms.Label
    Public WithEvents lblDelta1 As System.Windows.Forms.Label
    Public WithEvents lblBendFuncUnits As System.Windows.Forms.Label
    Public WithEvents lblMemFuncUnits As System.Windows.Forms.Label
    Public WithEvents lblMembraneFunc As System.Windows.Forms.Label
    Public WithEvents lblBendingFunc As System.Windows.Forms.Label
    Public WithEvents lblTFDesc As System.Windows.Forms.Label
    Public WithEvents lblLoadUnits As System.Windows.Forms.Label
    Public WithEvents optPressureAndLoading As System.Windows.Forms.RadioButton
    Public WithEvents CmdOK As System.Windows.Forms.Button
    Public WithEvents CmdCancel As System.Windows.Forms.Button
    Public WithEvents CmdHelp As System.Windows.Forms.Button
    Public WithEvents fraCSLoad As System.Windows.Forms.GroupBox
    Public WithEvents cboLoadType As System.Windows.Forms.ComboBox
    Public WithEvents Frame3 As System.Windows.Forms.Panel
    Public WithEvents optInSurface As System.Windows.Forms.RadioButton
    Public WithEvents optOutSurface As System.Windows.Forms.RadioButton
    Public WithEvents optPressure As System.Windows.Forms.RadioButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStresses))
        Me.cmdStressFile = New System.Windows.Forms.Button
        Me.txtBendingFunc = New System.Windows.Forms.TextBox
        Me.txtMembraneFunc = New System.Windows.Forms.TextBox
        Me.fraTFs = New System.Windows.Forms.GroupBox
        Me.OptFileReadStresses = New System.Windows.Forms.RadioButton
        Me.optFormStress = New System.Windows.Forms.RadioButton
        Me.optPipeFormulation = New System.Windows.Forms.RadioButton
        Me.lblLoad = New System.Windows.Forms.Label
        Me.lblStressFile = New System.Windows.Forms.Label
        Me.lblDelta2 = New System.Windows.Forms.Label
        Me.lblDelta1 = New System.Windows.Forms.Label
        Me.lblBendFuncUnits = New System.Windows.Forms.Label
        Me.lblMemFuncUnits = New System.Windows.Forms.Label
        Me.lblMembraneFunc = New System.Windows.Forms.Label
        Me.lblBendingFunc = New System.Windows.Forms.Label
        Me.lblTFDesc = New System.Windows.Forms.Label
        Me.lblLoadUnits = New System.Windows.Forms.Label
        Me.optPressureAndLoading = New System.Windows.Forms.RadioButton
        Me.CmdOK = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdHelp = New System.Windows.Forms.Button
        Me.fraCSLoad = New System.Windows.Forms.GroupBox
        Me.cboLoadType = New System.Windows.Forms.ComboBox
        Me.Frame3 = New System.Windows.Forms.Panel
        Me.optInSurface = New System.Windows.Forms.RadioButton
        Me.optOutSurface = New System.Windows.Forms.RadioButton
        Me.optPressure = New System.Windows.Forms.RadioButton
        Me.fraTFs.SuspendLayout()
        Me.fraCSLoad.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdStressFile
        '
        Me.cmdStressFile.BackColor = System.Drawing.SystemColors.Control
        Me.cmdStressFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStressFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStressFile.Location = New System.Drawing.Point(32, 152)
        Me.cmdStressFile.Name = "cmdStressFile"
        Me.cmdStressFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStressFile.Size = New System.Drawing.Size(114, 30)
        Me.cmdStressFile.TabIndex = 20
        Me.cmdStressFile.Text = "Select Stress File"
        Me.cmdStressFile.UseVisualStyleBackColor = False
        '
        'txtBendingFunc
        '
        Me.txtBendingFunc.AcceptsReturn = True
        Me.txtBendingFunc.BackColor = System.Drawing.SystemColors.Window
        Me.txtBendingFunc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBendingFunc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBendingFunc.Location = New System.Drawing.Point(263, 101)
        Me.txtBendingFunc.MaxLength = 0
        Me.txtBendingFunc.Name = "txtBendingFunc"
        Me.txtBendingFunc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBendingFunc.Size = New System.Drawing.Size(65, 20)
        Me.txtBendingFunc.TabIndex = 17
        Me.txtBendingFunc.Text = "0"
        Me.txtBendingFunc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMembraneFunc
        '
        Me.txtMembraneFunc.AcceptsReturn = True
        Me.txtMembraneFunc.BackColor = System.Drawing.SystemColors.Window
        Me.txtMembraneFunc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMembraneFunc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMembraneFunc.Location = New System.Drawing.Point(263, 77)
        Me.txtMembraneFunc.MaxLength = 0
        Me.txtMembraneFunc.Name = "txtMembraneFunc"
        Me.txtMembraneFunc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMembraneFunc.Size = New System.Drawing.Size(65, 20)
        Me.txtMembraneFunc.TabIndex = 14
        Me.txtMembraneFunc.Text = "0"
        Me.txtMembraneFunc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'fraTFs
        '
        Me.fraTFs.BackColor = System.Drawing.SystemColors.Control
        Me.fraTFs.Controls.Add(Me.cmdStressFile)
        Me.fraTFs.Controls.Add(Me.txtMembraneFunc)
        Me.fraTFs.Controls.Add(Me.txtBendingFunc)
        Me.fraTFs.Controls.Add(Me.OptFileReadStresses)
        Me.fraTFs.Controls.Add(Me.optFormStress)
        Me.fraTFs.Controls.Add(Me.optPipeFormulation)
        Me.fraTFs.Controls.Add(Me.lblLoad)
        Me.fraTFs.Controls.Add(Me.lblStressFile)
        Me.fraTFs.Controls.Add(Me.lblDelta2)
        Me.fraTFs.Controls.Add(Me.lblDelta1)
        Me.fraTFs.Controls.Add(Me.lblBendFuncUnits)
        Me.fraTFs.Controls.Add(Me.lblMemFuncUnits)
        Me.fraTFs.Controls.Add(Me.lblMembraneFunc)
        Me.fraTFs.Controls.Add(Me.lblBendingFunc)
        Me.fraTFs.Controls.Add(Me.lblTFDesc)
        Me.fraTFs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTFs.Location = New System.Drawing.Point(276, 12)
        Me.fraTFs.Name = "fraTFs"
        Me.fraTFs.Padding = New System.Windows.Forms.Padding(0)
        Me.fraTFs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraTFs.Size = New System.Drawing.Size(412, 185)
        Me.fraTFs.TabIndex = 26
        Me.fraTFs.TabStop = False
        Me.fraTFs.Text = "Transfer Functions"
        '
        'OptFileReadStresses
        '
        Me.OptFileReadStresses.BackColor = System.Drawing.SystemColors.Control
        Me.OptFileReadStresses.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptFileReadStresses.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptFileReadStresses.Location = New System.Drawing.Point(16, 128)
        Me.OptFileReadStresses.Name = "OptFileReadStresses"
        Me.OptFileReadStresses.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptFileReadStresses.Size = New System.Drawing.Size(241, 18)
        Me.OptFileReadStresses.TabIndex = 19
        Me.OptFileReadStresses.TabStop = True
        Me.OptFileReadStresses.Text = "Read the stress values from a file."
        Me.OptFileReadStresses.UseVisualStyleBackColor = False
        '
        'optFormStress
        '
        Me.optFormStress.BackColor = System.Drawing.SystemColors.Control
        Me.optFormStress.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFormStress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFormStress.Location = New System.Drawing.Point(16, 48)
        Me.optFormStress.Name = "optFormStress"
        Me.optFormStress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFormStress.Size = New System.Drawing.Size(229, 17)
        Me.optFormStress.TabIndex = 9
        Me.optFormStress.TabStop = True
        Me.optFormStress.Text = "Input the loading transfer functions manually"
        Me.optFormStress.UseVisualStyleBackColor = False
        '
        'optPipeFormulation
        '
        Me.optPipeFormulation.BackColor = System.Drawing.SystemColors.Control
        Me.optPipeFormulation.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPipeFormulation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPipeFormulation.Location = New System.Drawing.Point(16, 24)
        Me.optPipeFormulation.Name = "optPipeFormulation"
        Me.optPipeFormulation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPipeFormulation.Size = New System.Drawing.Size(257, 21)
        Me.optPipeFormulation.TabIndex = 8
        Me.optPipeFormulation.TabStop = True
        Me.optPipeFormulation.Text = "Use a Pipe Formulation."
        Me.optPipeFormulation.UseVisualStyleBackColor = False
        '
        'lblLoad
        '
        Me.lblLoad.BackColor = System.Drawing.SystemColors.Control
        Me.lblLoad.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLoad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLoad.Location = New System.Drawing.Point(328, 48)
        Me.lblLoad.Name = "lblLoad"
        Me.lblLoad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLoad.Size = New System.Drawing.Size(51, 17)
        Me.lblLoad.TabIndex = 26
        Me.lblLoad.Text = "Load, P)"
        '
        'lblStressFile
        '
        Me.lblStressFile.BackColor = System.Drawing.SystemColors.Control
        Me.lblStressFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStressFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStressFile.Location = New System.Drawing.Point(152, 156)
        Me.lblStressFile.Name = "lblStressFile"
        Me.lblStressFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStressFile.Size = New System.Drawing.Size(250, 13)
        Me.lblStressFile.TabIndex = 21
        Me.lblStressFile.Text = "Stress File:"
        '
        'lblDelta2
        '
        Me.lblDelta2.BackColor = System.Drawing.SystemColors.Control
        Me.lblDelta2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDelta2.Font = New System.Drawing.Font("Symbol", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblDelta2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDelta2.Location = New System.Drawing.Point(304, 48)
        Me.lblDelta2.Name = "lblDelta2"
        Me.lblDelta2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDelta2.Size = New System.Drawing.Size(25, 17)
        Me.lblDelta2.TabIndex = 12
        Me.lblDelta2.Text = "s  / D"
        '
        'lblDelta1
        '
        Me.lblDelta1.BackColor = System.Drawing.SystemColors.Control
        Me.lblDelta1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDelta1.Font = New System.Drawing.Font("Symbol", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblDelta1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDelta1.Location = New System.Drawing.Point(250, 48)
        Me.lblDelta1.Name = "lblDelta1"
        Me.lblDelta1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDelta1.Size = New System.Drawing.Size(20, 17)
        Me.lblDelta1.TabIndex = 11
        Me.lblDelta1.Text = "(D"
        '
        'lblBendFuncUnits
        '
        Me.lblBendFuncUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblBendFuncUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBendFuncUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBendFuncUnits.Location = New System.Drawing.Point(335, 102)
        Me.lblBendFuncUnits.Name = "lblBendFuncUnits"
        Me.lblBendFuncUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBendFuncUnits.Size = New System.Drawing.Size(67, 17)
        Me.lblBendFuncUnits.TabIndex = 18
        Me.lblBendFuncUnits.Text = "MPa/kPa"
        '
        'lblMemFuncUnits
        '
        Me.lblMemFuncUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblMemFuncUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMemFuncUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMemFuncUnits.Location = New System.Drawing.Point(335, 78)
        Me.lblMemFuncUnits.Name = "lblMemFuncUnits"
        Me.lblMemFuncUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMemFuncUnits.Size = New System.Drawing.Size(67, 17)
        Me.lblMemFuncUnits.TabIndex = 15
        Me.lblMemFuncUnits.Text = "MPa/kPa"
        '
        'lblMembraneFunc
        '
        Me.lblMembraneFunc.BackColor = System.Drawing.SystemColors.Control
        Me.lblMembraneFunc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMembraneFunc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMembraneFunc.Location = New System.Drawing.Point(32, 78)
        Me.lblMembraneFunc.Name = "lblMembraneFunc"
        Me.lblMembraneFunc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMembraneFunc.Size = New System.Drawing.Size(225, 19)
        Me.lblMembraneFunc.TabIndex = 13
        Me.lblMembraneFunc.Text = "Membrane Stress Range Transfer Function:"
        '
        'lblBendingFunc
        '
        Me.lblBendingFunc.BackColor = System.Drawing.SystemColors.Control
        Me.lblBendingFunc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBendingFunc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBendingFunc.Location = New System.Drawing.Point(32, 102)
        Me.lblBendingFunc.Name = "lblBendingFunc"
        Me.lblBendingFunc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBendingFunc.Size = New System.Drawing.Size(225, 17)
        Me.lblBendingFunc.TabIndex = 16
        Me.lblBendingFunc.Text = "Bending Stress Range Transfer Function:"
        '
        'lblTFDesc
        '
        Me.lblTFDesc.BackColor = System.Drawing.SystemColors.Control
        Me.lblTFDesc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTFDesc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTFDesc.Location = New System.Drawing.Point(268, 48)
        Me.lblTFDesc.Name = "lblTFDesc"
        Me.lblTFDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTFDesc.Size = New System.Drawing.Size(37, 17)
        Me.lblTFDesc.TabIndex = 10
        Me.lblTFDesc.Text = "stress,"
        '
        'lblLoadUnits
        '
        Me.lblLoadUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblLoadUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLoadUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLoadUnits.Location = New System.Drawing.Point(176, 34)
        Me.lblLoadUnits.Name = "lblLoadUnits"
        Me.lblLoadUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLoadUnits.Size = New System.Drawing.Size(57, 17)
        Me.lblLoadUnits.TabIndex = 2
        Me.lblLoadUnits.Text = "Units"
        '
        'optPressureAndLoading
        '
        Me.optPressureAndLoading.BackColor = System.Drawing.SystemColors.Control
        Me.optPressureAndLoading.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPressureAndLoading.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPressureAndLoading.Location = New System.Drawing.Point(16, 96)
        Me.optPressureAndLoading.Name = "optPressureAndLoading"
        Me.optPressureAndLoading.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPressureAndLoading.Size = New System.Drawing.Size(225, 17)
        Me.optPressureAndLoading.TabIndex = 4
        Me.optPressureAndLoading.TabStop = True
        Me.optPressureAndLoading.Text = "Internal pressure and mechanical loading"
        Me.optPressureAndLoading.UseVisualStyleBackColor = False
        '
        'CmdOK
        '
        Me.CmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.CmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdOK.Location = New System.Drawing.Point(210, 212)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOK.Size = New System.Drawing.Size(65, 25)
        Me.CmdOK.TabIndex = 27
        Me.CmdOK.Text = "&OK"
        Me.CmdOK.UseVisualStyleBackColor = False
        '
        'CmdCancel
        '
        Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdCancel.Location = New System.Drawing.Point(319, 212)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdCancel.Size = New System.Drawing.Size(65, 25)
        Me.CmdCancel.TabIndex = 28
        Me.CmdCancel.Text = "&Cancel"
        Me.CmdCancel.UseVisualStyleBackColor = False
        '
        'CmdHelp
        '
        Me.CmdHelp.BackColor = System.Drawing.SystemColors.Control
        Me.CmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdHelp.Location = New System.Drawing.Point(431, 212)
        Me.CmdHelp.Name = "CmdHelp"
        Me.CmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdHelp.Size = New System.Drawing.Size(65, 25)
        Me.CmdHelp.TabIndex = 29
        Me.CmdHelp.Text = "&Help"
        Me.CmdHelp.UseVisualStyleBackColor = False
        '
        'fraCSLoad
        '
        Me.fraCSLoad.BackColor = System.Drawing.SystemColors.Control
        Me.fraCSLoad.Controls.Add(Me.cboLoadType)
        Me.fraCSLoad.Controls.Add(Me.Frame3)
        Me.fraCSLoad.Controls.Add(Me.optPressure)
        Me.fraCSLoad.Controls.Add(Me.optPressureAndLoading)
        Me.fraCSLoad.Controls.Add(Me.lblLoadUnits)
        Me.fraCSLoad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCSLoad.Location = New System.Drawing.Point(12, 12)
        Me.fraCSLoad.Name = "fraCSLoad"
        Me.fraCSLoad.Padding = New System.Windows.Forms.Padding(0)
        Me.fraCSLoad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraCSLoad.Size = New System.Drawing.Size(249, 185)
        Me.fraCSLoad.TabIndex = 25
        Me.fraCSLoad.TabStop = False
        Me.fraCSLoad.Text = "Curved Shell Loading "
        '
        'cboLoadType
        '
        Me.cboLoadType.BackColor = System.Drawing.SystemColors.Window
        Me.cboLoadType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboLoadType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboLoadType.Items.AddRange(New Object() {"Cyclic Pressure Loading", "Cyclic Axial Loading", "Cyclic Moment Loading"})
        Me.cboLoadType.Location = New System.Drawing.Point(16, 32)
        Me.cboLoadType.Name = "cboLoadType"
        Me.cboLoadType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboLoadType.Size = New System.Drawing.Size(153, 21)
        Me.cboLoadType.TabIndex = 1
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.optInSurface)
        Me.Frame3.Controls.Add(Me.optOutSurface)
        Me.Frame3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(32, 119)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(167, 50)
        Me.Frame3.TabIndex = 25
        '
        'optInSurface
        '
        Me.optInSurface.BackColor = System.Drawing.SystemColors.Control
        Me.optInSurface.Cursor = System.Windows.Forms.Cursors.Default
        Me.optInSurface.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optInSurface.Location = New System.Drawing.Point(0, 24)
        Me.optInSurface.Name = "optInSurface"
        Me.optInSurface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optInSurface.Size = New System.Drawing.Size(137, 23)
        Me.optInSurface.TabIndex = 6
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
        Me.optOutSurface.Location = New System.Drawing.Point(0, 0)
        Me.optOutSurface.Name = "optOutSurface"
        Me.optOutSurface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optOutSurface.Size = New System.Drawing.Size(137, 18)
        Me.optOutSurface.TabIndex = 5
        Me.optOutSurface.TabStop = True
        Me.optOutSurface.Text = "Outer Surface"
        Me.optOutSurface.UseVisualStyleBackColor = False
        '
        'optPressure
        '
        Me.optPressure.BackColor = System.Drawing.SystemColors.Control
        Me.optPressure.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPressure.Location = New System.Drawing.Point(16, 72)
        Me.optPressure.Name = "optPressure"
        Me.optPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPressure.Size = New System.Drawing.Size(153, 19)
        Me.optPressure.TabIndex = 3
        Me.optPressure.TabStop = True
        Me.optPressure.Text = "Internal pressure loading"
        Me.optPressure.UseVisualStyleBackColor = False
        '
        'frmStresses
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(706, 255)
        Me.Controls.Add(Me.fraTFs)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdHelp)
        Me.Controls.Add(Me.fraCSLoad)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmStresses"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Load to Stress Transfer Functions"
        Me.fraTFs.ResumeLayout(False)
        Me.fraTFs.PerformLayout()
        Me.fraCSLoad.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class

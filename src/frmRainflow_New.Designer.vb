<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRainflow_New
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	 Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRainflow_New))
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.cmdRain = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdSelect = New System.Windows.Forms.Button
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.lblUnits = New System.Windows.Forms.Label
        Me.lblCaseInfo = New System.Windows.Forms.Label
        Me.lblStep3 = New System.Windows.Forms.Label
        Me.lblStep2 = New System.Windows.Forms.Label
        Me.lblStep1 = New System.Windows.Forms.Label
        Me.lblRainUnits = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(290, 218)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(73, 25)
        Me.cmdHelp.TabIndex = 23
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'cmdRain
        '
        Me.cmdRain.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRain.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRain.Enabled = False
        Me.cmdRain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRain.Location = New System.Drawing.Point(104, 218)
        Me.cmdRain.Name = "cmdRain"
        Me.cmdRain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRain.Size = New System.Drawing.Size(101, 25)
        Me.cmdRain.TabIndex = 21
        Me.cmdRain.Text = "&Run Analysis"
        Me.cmdRain.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(211, 218)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 22
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdSelect
        '
        Me.cmdSelect.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelect.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelect.Location = New System.Drawing.Point(12, 218)
        Me.cmdSelect.Name = "cmdSelect"
        Me.cmdSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelect.Size = New System.Drawing.Size(86, 25)
        Me.cmdSelect.TabIndex = 20
        Me.cmdSelect.Text = "&Select Data"
        Me.cmdSelect.UseVisualStyleBackColor = False
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtDescription.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDescription.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDescription.Location = New System.Drawing.Point(20, 146)
        Me.txtDescription.MaxLength = 0
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(346, 64)
        Me.txtDescription.TabIndex = 19
        Me.txtDescription.Text = "Input Appropriate information here." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lblUnits
        '
        Me.lblUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnits.Location = New System.Drawing.Point(17, 118)
        Me.lblUnits.Name = "lblUnits"
        Me.lblUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUnits.Size = New System.Drawing.Size(33, 17)
        Me.lblUnits.TabIndex = 17
        Me.lblUnits.Text = "Units:"
        '
        'lblCaseInfo
        '
        Me.lblCaseInfo.BackColor = System.Drawing.SystemColors.Control
        Me.lblCaseInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCaseInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCaseInfo.Location = New System.Drawing.Point(17, 91)
        Me.lblCaseInfo.Name = "lblCaseInfo"
        Me.lblCaseInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCaseInfo.Size = New System.Drawing.Size(185, 17)
        Me.lblCaseInfo.TabIndex = 16
        Me.lblCaseInfo.Text = "Rainflow Case Information:"
        '
        'lblStep3
        '
        Me.lblStep3.BackColor = System.Drawing.SystemColors.Control
        Me.lblStep3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStep3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStep3.Location = New System.Drawing.Point(29, 56)
        Me.lblStep3.Name = "lblStep3"
        Me.lblStep3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStep3.Size = New System.Drawing.Size(303, 26)
        Me.lblStep3.TabIndex = 15
        Me.lblStep3.Text = "3. Perform Rainflow Analysis"
        '
        'lblStep2
        '
        Me.lblStep2.BackColor = System.Drawing.SystemColors.Control
        Me.lblStep2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStep2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStep2.Location = New System.Drawing.Point(29, 40)
        Me.lblStep2.Name = "lblStep2"
        Me.lblStep2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStep2.Size = New System.Drawing.Size(303, 25)
        Me.lblStep2.TabIndex = 14
        Me.lblStep2.Text = "2. Open the Time, Pressure Data File"
        '
        'lblStep1
        '
        Me.lblStep1.BackColor = System.Drawing.SystemColors.Control
        Me.lblStep1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStep1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStep1.Location = New System.Drawing.Point(29, 24)
        Me.lblStep1.Name = "lblStep1"
        Me.lblStep1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStep1.Size = New System.Drawing.Size(303, 25)
        Me.lblStep1.TabIndex = 13
        Me.lblStep1.Text = "1. Enter Specific Rainflow Analysis Case Information."
        '
        'lblRainUnits
        '
        Me.lblRainUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblRainUnits.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRainUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRainUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRainUnits.Location = New System.Drawing.Point(75, 118)
        Me.lblRainUnits.Name = "lblRainUnits"
        Me.lblRainUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRainUnits.Size = New System.Drawing.Size(49, 17)
        Me.lblRainUnits.TabIndex = 18
        Me.lblRainUnits.Text = "kPa"
        Me.lblRainUnits.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblStep3)
        Me.GroupBox1.Controls.Add(Me.lblStep2)
        Me.GroupBox1.Controls.Add(Me.lblStep1)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(359, 85)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Instructions:"
        '
        'frmRainflow_New
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(391, 255)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdRain)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSelect)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.lblUnits)
        Me.Controls.Add(Me.lblCaseInfo)
        Me.Controls.Add(Me.lblRainUnits)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRainflow_New"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "NEW Rainflow Analysis"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Public WithEvents cmdRain As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdSelect As System.Windows.Forms.Button
    Public WithEvents txtDescription As System.Windows.Forms.TextBox
    Public WithEvents lblUnits As System.Windows.Forms.Label
    Public WithEvents lblCaseInfo As System.Windows.Forms.Label
    Public WithEvents lblStep3 As System.Windows.Forms.Label
    Public WithEvents lblStep2 As System.Windows.Forms.Label
    Public WithEvents lblStep1 As System.Windows.Forms.Label
    Public WithEvents lblRainUnits As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
#End Region
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAppliedLoading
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
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAppliedLoading))
        Me.cmdOKFrac = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.txtCSLoadPressure = New System.Windows.Forms.TextBox
        Me.txtCSLoadAxial = New System.Windows.Forms.TextBox
        Me.txtCSLoadMoment = New System.Windows.Forms.TextBox
        Me.lblCSLoadA = New System.Windows.Forms.Label
        Me.lblCSLoadM = New System.Windows.Forms.Label
        Me.lblCSUnitsP = New System.Windows.Forms.Label
        Me.lblCSUnitsA = New System.Windows.Forms.Label
        Me.lblCSUnitsM = New System.Windows.Forms.Label
        Me.lblCSLoadP = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmdOKFrac
        '
        Me.cmdOKFrac.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOKFrac.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOKFrac.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOKFrac.Location = New System.Drawing.Point(25, 85)
        Me.cmdOKFrac.Name = "cmdOKFrac"
        Me.cmdOKFrac.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOKFrac.Size = New System.Drawing.Size(65, 25)
        Me.cmdOKFrac.TabIndex = 21
        Me.cmdOKFrac.Text = "&OK"
        Me.cmdOKFrac.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(106, 85)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(65, 25)
        Me.cmdCancel.TabIndex = 22
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(186, 85)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(65, 25)
        Me.cmdHelp.TabIndex = 23
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'txtCSLoadPressure
        '
        Me.txtCSLoadPressure.AcceptsReturn = True
        Me.txtCSLoadPressure.BackColor = System.Drawing.SystemColors.Window
        Me.txtCSLoadPressure.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCSLoadPressure.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCSLoadPressure.Location = New System.Drawing.Point(177, 13)
        Me.txtCSLoadPressure.MaxLength = 0
        Me.txtCSLoadPressure.Name = "txtCSLoadPressure"
        Me.txtCSLoadPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCSLoadPressure.Size = New System.Drawing.Size(57, 20)
        Me.txtCSLoadPressure.TabIndex = 13
        Me.txtCSLoadPressure.Text = "0"
        Me.txtCSLoadPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCSLoadAxial
        '
        Me.txtCSLoadAxial.AcceptsReturn = True
        Me.txtCSLoadAxial.BackColor = System.Drawing.SystemColors.Window
        Me.txtCSLoadAxial.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCSLoadAxial.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCSLoadAxial.Location = New System.Drawing.Point(177, 33)
        Me.txtCSLoadAxial.MaxLength = 0
        Me.txtCSLoadAxial.Name = "txtCSLoadAxial"
        Me.txtCSLoadAxial.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCSLoadAxial.Size = New System.Drawing.Size(57, 20)
        Me.txtCSLoadAxial.TabIndex = 16
        Me.txtCSLoadAxial.Text = "0"
        Me.txtCSLoadAxial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCSLoadMoment
        '
        Me.txtCSLoadMoment.AcceptsReturn = True
        Me.txtCSLoadMoment.BackColor = System.Drawing.SystemColors.Window
        Me.txtCSLoadMoment.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCSLoadMoment.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCSLoadMoment.Location = New System.Drawing.Point(177, 53)
        Me.txtCSLoadMoment.MaxLength = 0
        Me.txtCSLoadMoment.Name = "txtCSLoadMoment"
        Me.txtCSLoadMoment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCSLoadMoment.Size = New System.Drawing.Size(57, 20)
        Me.txtCSLoadMoment.TabIndex = 19
        Me.txtCSLoadMoment.Text = "0"
        Me.txtCSLoadMoment.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCSLoadA
        '
        Me.lblCSLoadA.BackColor = System.Drawing.SystemColors.Control
        Me.lblCSLoadA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCSLoadA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCSLoadA.Location = New System.Drawing.Point(9, 34)
        Me.lblCSLoadA.Name = "lblCSLoadA"
        Me.lblCSLoadA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCSLoadA.Size = New System.Drawing.Size(140, 17)
        Me.lblCSLoadA.TabIndex = 15
        Me.lblCSLoadA.Text = "Axial Load:"
        '
        'lblCSLoadM
        '
        Me.lblCSLoadM.BackColor = System.Drawing.SystemColors.Control
        Me.lblCSLoadM.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCSLoadM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCSLoadM.Location = New System.Drawing.Point(9, 54)
        Me.lblCSLoadM.Name = "lblCSLoadM"
        Me.lblCSLoadM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCSLoadM.Size = New System.Drawing.Size(140, 17)
        Me.lblCSLoadM.TabIndex = 18
        Me.lblCSLoadM.Text = "Bending Moment:"
        '
        'lblCSUnitsP
        '
        Me.lblCSUnitsP.BackColor = System.Drawing.SystemColors.Control
        Me.lblCSUnitsP.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCSUnitsP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCSUnitsP.Location = New System.Drawing.Point(241, 14)
        Me.lblCSUnitsP.Name = "lblCSUnitsP"
        Me.lblCSUnitsP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCSUnitsP.Size = New System.Drawing.Size(32, 19)
        Me.lblCSUnitsP.TabIndex = 14
        Me.lblCSUnitsP.Text = "kPa"
        '
        'lblCSUnitsA
        '
        Me.lblCSUnitsA.BackColor = System.Drawing.SystemColors.Control
        Me.lblCSUnitsA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCSUnitsA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCSUnitsA.Location = New System.Drawing.Point(241, 34)
        Me.lblCSUnitsA.Name = "lblCSUnitsA"
        Me.lblCSUnitsA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCSUnitsA.Size = New System.Drawing.Size(32, 19)
        Me.lblCSUnitsA.TabIndex = 17
        Me.lblCSUnitsA.Text = "N"
        '
        'lblCSUnitsM
        '
        Me.lblCSUnitsM.BackColor = System.Drawing.SystemColors.Control
        Me.lblCSUnitsM.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCSUnitsM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCSUnitsM.Location = New System.Drawing.Point(241, 54)
        Me.lblCSUnitsM.Name = "lblCSUnitsM"
        Me.lblCSUnitsM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCSUnitsM.Size = New System.Drawing.Size(40, 19)
        Me.lblCSUnitsM.TabIndex = 20
        Me.lblCSUnitsM.Text = "N-mm"
        '
        'lblCSLoadP
        '
        Me.lblCSLoadP.BackColor = System.Drawing.SystemColors.Control
        Me.lblCSLoadP.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCSLoadP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCSLoadP.Location = New System.Drawing.Point(9, 14)
        Me.lblCSLoadP.Name = "lblCSLoadP"
        Me.lblCSLoadP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCSLoadP.Size = New System.Drawing.Size(140, 17)
        Me.lblCSLoadP.TabIndex = 12
        Me.lblCSLoadP.Text = "Internal Pressure:"
        '
        'frmAppliedLoading
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(285, 126)
        Me.Controls.Add(Me.cmdOKFrac)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.txtCSLoadPressure)
        Me.Controls.Add(Me.txtCSLoadAxial)
        Me.Controls.Add(Me.txtCSLoadMoment)
        Me.Controls.Add(Me.lblCSLoadA)
        Me.Controls.Add(Me.lblCSLoadM)
        Me.Controls.Add(Me.lblCSUnitsP)
        Me.Controls.Add(Me.lblCSUnitsA)
        Me.Controls.Add(Me.lblCSUnitsM)
        Me.Controls.Add(Me.lblCSLoadP)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAppliedLoading"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Applied Loading"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Public WithEvents cmdOKFrac As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdHelp As System.Windows.Forms.Button
	Public WithEvents txtCSLoadPressure As System.Windows.Forms.TextBox
	Public WithEvents txtCSLoadAxial As System.Windows.Forms.TextBox
	Public WithEvents txtCSLoadMoment As System.Windows.Forms.TextBox
	Public WithEvents lblCSLoadA As System.Windows.Forms.Label
	Public WithEvents lblCSLoadM As System.Windows.Forms.Label
	Public WithEvents lblCSUnitsP As System.Windows.Forms.Label
	Public WithEvents lblCSUnitsA As System.Windows.Forms.Label
	Public WithEvents lblCSUnitsM As System.Windows.Forms.Label
	Public WithEvents lblCSLoadP As System.Windows.Forms.Label
#End Region 
End Class

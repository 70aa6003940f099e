<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFracOpts
    Inherits System.Windows.Forms.Form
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFracOpts))
        Me.chkSCF = New System.Windows.Forms.CheckBox
        Me.cmdSCF = New System.Windows.Forms.Button
        Me.chkLBB = New System.Windows.Forms.CheckBox
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.txtPSFStress = New System.Windows.Forms.TextBox
        Me.txtPSFa = New System.Windows.Forms.TextBox
        Me.txtPSFCTOD = New System.Windows.Forms.TextBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.txtPSFYs_c = New System.Windows.Forms.TextBox
        Me.chkPSF = New System.Windows.Forms.CheckBox
        Me.lblPSFStress = New System.Windows.Forms.Label
        Me.lblPSFCTOD = New System.Windows.Forms.Label
        Me.lblPSFa = New System.Windows.Forms.Label
        Me.lblPSFYs_c = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkSCF
        '
        Me.chkSCF.BackColor = System.Drawing.SystemColors.Control
        Me.chkSCF.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSCF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSCF.Location = New System.Drawing.Point(18, 28)
        Me.chkSCF.Name = "chkSCF"
        Me.chkSCF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSCF.Size = New System.Drawing.Size(209, 17)
        Me.chkSCF.TabIndex = 24
        Me.chkSCF.Text = "Include Stress Concentration Factors"
        Me.chkSCF.UseVisualStyleBackColor = False
        '
        'cmdSCF
        '
        Me.cmdSCF.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSCF.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSCF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSCF.Location = New System.Drawing.Point(242, 23)
        Me.cmdSCF.Name = "cmdSCF"
        Me.cmdSCF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSCF.Size = New System.Drawing.Size(89, 25)
        Me.cmdSCF.TabIndex = 25
        Me.cmdSCF.Text = "&Review"
        Me.cmdSCF.UseVisualStyleBackColor = False
        '
        'chkLBB
        '
        Me.chkLBB.BackColor = System.Drawing.SystemColors.Control
        Me.chkLBB.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLBB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLBB.Location = New System.Drawing.Point(19, 19)
        Me.chkLBB.Name = "chkLBB"
        Me.chkLBB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLBB.Size = New System.Drawing.Size(335, 21)
        Me.chkLBB.TabIndex = 26
        Me.chkLBB.Text = "Include Leak Before Break Analysis (BS 7910)"
        Me.chkLBB.UseVisualStyleBackColor = False
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(253, 315)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(73, 25)
        Me.cmdHelp.TabIndex = 29
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'txtPSFStress
        '
        Me.txtPSFStress.AcceptsReturn = True
        Me.txtPSFStress.BackColor = System.Drawing.SystemColors.Window
        Me.txtPSFStress.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPSFStress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPSFStress.Location = New System.Drawing.Point(221, 115)
        Me.txtPSFStress.MaxLength = 0
        Me.txtPSFStress.Name = "txtPSFStress"
        Me.txtPSFStress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPSFStress.Size = New System.Drawing.Size(65, 20)
        Me.txtPSFStress.TabIndex = 23
        Me.txtPSFStress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPSFa
        '
        Me.txtPSFa.AcceptsReturn = True
        Me.txtPSFa.BackColor = System.Drawing.SystemColors.Window
        Me.txtPSFa.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPSFa.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPSFa.Location = New System.Drawing.Point(221, 43)
        Me.txtPSFa.MaxLength = 0
        Me.txtPSFa.Name = "txtPSFa"
        Me.txtPSFa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPSFa.Size = New System.Drawing.Size(65, 20)
        Me.txtPSFa.TabIndex = 17
        Me.txtPSFa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPSFCTOD
        '
        Me.txtPSFCTOD.AcceptsReturn = True
        Me.txtPSFCTOD.BackColor = System.Drawing.SystemColors.Window
        Me.txtPSFCTOD.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPSFCTOD.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPSFCTOD.Location = New System.Drawing.Point(221, 91)
        Me.txtPSFCTOD.MaxLength = 0
        Me.txtPSFCTOD.Name = "txtPSFCTOD"
        Me.txtPSFCTOD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPSFCTOD.Size = New System.Drawing.Size(65, 20)
        Me.txtPSFCTOD.TabIndex = 21
        Me.txtPSFCTOD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(157, 315)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 28
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(61, 315)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 27
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'txtPSFYs_c
        '
        Me.txtPSFYs_c.AcceptsReturn = True
        Me.txtPSFYs_c.BackColor = System.Drawing.SystemColors.Window
        Me.txtPSFYs_c.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPSFYs_c.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPSFYs_c.Location = New System.Drawing.Point(221, 67)
        Me.txtPSFYs_c.MaxLength = 0
        Me.txtPSFYs_c.Name = "txtPSFYs_c"
        Me.txtPSFYs_c.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPSFYs_c.Size = New System.Drawing.Size(65, 20)
        Me.txtPSFYs_c.TabIndex = 19
        Me.txtPSFYs_c.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkPSF
        '
        Me.chkPSF.BackColor = System.Drawing.SystemColors.Control
        Me.chkPSF.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPSF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPSF.Location = New System.Drawing.Point(16, 19)
        Me.chkPSF.Name = "chkPSF"
        Me.chkPSF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPSF.Size = New System.Drawing.Size(217, 17)
        Me.chkPSF.TabIndex = 15
        Me.chkPSF.Text = "Include Partial Safety Factors"
        Me.chkPSF.UseVisualStyleBackColor = False
        '
        'lblPSFStress
        '
        Me.lblPSFStress.BackColor = System.Drawing.SystemColors.Control
        Me.lblPSFStress.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPSFStress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPSFStress.Location = New System.Drawing.Point(48, 117)
        Me.lblPSFStress.Name = "lblPSFStress"
        Me.lblPSFStress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPSFStress.Size = New System.Drawing.Size(167, 18)
        Me.lblPSFStress.TabIndex = 22
        Me.lblPSFStress.Text = "Primary Stresses (PSFs) :"
        '
        'lblPSFCTOD
        '
        Me.lblPSFCTOD.BackColor = System.Drawing.SystemColors.Control
        Me.lblPSFCTOD.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPSFCTOD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPSFCTOD.Location = New System.Drawing.Point(48, 93)
        Me.lblPSFCTOD.Name = "lblPSFCTOD"
        Me.lblPSFCTOD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPSFCTOD.Size = New System.Drawing.Size(167, 18)
        Me.lblPSFCTOD.TabIndex = 20
        Me.lblPSFCTOD.Text = "Toughness  (PSFd) :"
        '
        'lblPSFa
        '
        Me.lblPSFa.BackColor = System.Drawing.SystemColors.Control
        Me.lblPSFa.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPSFa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPSFa.Location = New System.Drawing.Point(48, 45)
        Me.lblPSFa.Name = "lblPSFa"
        Me.lblPSFa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPSFa.Size = New System.Drawing.Size(167, 18)
        Me.lblPSFa.TabIndex = 16
        Me.lblPSFa.Text = "Flaw Depth (PSFa) :"
        '
        'lblPSFYs_c
        '
        Me.lblPSFYs_c.BackColor = System.Drawing.SystemColors.Control
        Me.lblPSFYs_c.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPSFYs_c.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPSFYs_c.Location = New System.Drawing.Point(48, 69)
        Me.lblPSFYs_c.Name = "lblPSFYs_c"
        Me.lblPSFYs_c.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPSFYs_c.Size = New System.Drawing.Size(167, 18)
        Me.lblPSFYs_c.TabIndex = 18
        Me.lblPSFYs_c.Text = "Yield Strength (PSFy):"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtPSFStress)
        Me.GroupBox1.Controls.Add(Me.txtPSFa)
        Me.GroupBox1.Controls.Add(Me.txtPSFCTOD)
        Me.GroupBox1.Controls.Add(Me.txtPSFYs_c)
        Me.GroupBox1.Controls.Add(Me.chkPSF)
        Me.GroupBox1.Controls.Add(Me.lblPSFStress)
        Me.GroupBox1.Controls.Add(Me.lblPSFCTOD)
        Me.GroupBox1.Controls.Add(Me.lblPSFa)
        Me.GroupBox1.Controls.Add(Me.lblPSFYs_c)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(360, 152)
        Me.GroupBox1.TabIndex = 30
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkSCF)
        Me.GroupBox2.Controls.Add(Me.cmdSCF)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 170)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(360, 65)
        Me.GroupBox2.TabIndex = 31
        Me.GroupBox2.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkLBB)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 241)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(360, 55)
        Me.GroupBox3.TabIndex = 32
        Me.GroupBox3.TabStop = False
        '
        'frmFracOpts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(386, 353)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFracOpts"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Fracture Analysis Options"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents chkSCF As System.Windows.Forms.CheckBox
    Public WithEvents cmdSCF As System.Windows.Forms.Button
    Public WithEvents chkLBB As System.Windows.Forms.CheckBox
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Public WithEvents txtPSFStress As System.Windows.Forms.TextBox
    Public WithEvents txtPSFa As System.Windows.Forms.TextBox
    Public WithEvents txtPSFCTOD As System.Windows.Forms.TextBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents txtPSFYs_c As System.Windows.Forms.TextBox
    Public WithEvents chkPSF As System.Windows.Forms.CheckBox
    Public WithEvents lblPSFStress As System.Windows.Forms.Label
    Public WithEvents lblPSFCTOD As System.Windows.Forms.Label
    Public WithEvents lblPSFa As System.Windows.Forms.Label
    Public WithEvents lblPSFYs_c As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
#End Region 
End Class

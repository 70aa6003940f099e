<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewSpectrum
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViewSpectrum))
        Me.CmdHelp = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.lstRangeFreq = New System.Windows.Forms.ListBox
        Me.txtUserInfo = New System.Windows.Forms.TextBox
        Me.lstFilelist = New System.Windows.Forms.ListBox
        Me.lblFileList = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.lblMaxRangeUnits = New System.Windows.Forms.Label
        Me.lblMeanPUnits = New System.Windows.Forms.Label
        Me.lblMaxPUnits = New System.Windows.Forms.Label
        Me.lblRgCyc = New System.Windows.Forms.Label
        Me.lblMaxRange = New System.Windows.Forms.Label
        Me.lblMeanPressure = New System.Windows.Forms.Label
        Me.lblMaxPressure = New System.Windows.Forms.Label
        Me.lblTime = New System.Windows.Forms.Label
        Me.lblMaxRg = New System.Windows.Forms.Label
        Me.lblMeanP = New System.Windows.Forms.Label
        Me.lblMaxP = New System.Windows.Forms.Label
        Me.lblTimeDay = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'CmdHelp
        '
        Me.CmdHelp.BackColor = System.Drawing.SystemColors.Control
        Me.CmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdHelp.Location = New System.Drawing.Point(271, 243)
        Me.CmdHelp.Name = "CmdHelp"
        Me.CmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdHelp.Size = New System.Drawing.Size(73, 25)
        Me.CmdHelp.TabIndex = 39
        Me.CmdHelp.Text = "&Help"
        Me.CmdHelp.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(183, 243)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 38
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(95, 243)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 37
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'lstRangeFreq
        '
        Me.lstRangeFreq.BackColor = System.Drawing.SystemColors.Control
        Me.lstRangeFreq.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstRangeFreq.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstRangeFreq.Location = New System.Drawing.Point(284, 171)
        Me.lstRangeFreq.Name = "lstRangeFreq"
        Me.lstRangeFreq.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstRangeFreq.Size = New System.Drawing.Size(138, 56)
        Me.lstRangeFreq.TabIndex = 36
        '
        'txtUserInfo
        '
        Me.txtUserInfo.AcceptsReturn = True
        Me.txtUserInfo.BackColor = System.Drawing.SystemColors.Control
        Me.txtUserInfo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUserInfo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUserInfo.Location = New System.Drawing.Point(15, 27)
        Me.txtUserInfo.MaxLength = 0
        Me.txtUserInfo.Multiline = True
        Me.txtUserInfo.Name = "txtUserInfo"
        Me.txtUserInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUserInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtUserInfo.Size = New System.Drawing.Size(407, 49)
        Me.txtUserInfo.TabIndex = 21
        Me.txtUserInfo.Text = "Text1"
        '
        'lstFilelist
        '
        Me.lstFilelist.BackColor = System.Drawing.SystemColors.Control
        Me.lstFilelist.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstFilelist.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstFilelist.Location = New System.Drawing.Point(15, 99)
        Me.lstFilelist.Name = "lstFilelist"
        Me.lstFilelist.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstFilelist.Size = New System.Drawing.Size(407, 43)
        Me.lstFilelist.TabIndex = 23
        '
        'lblFileList
        '
        Me.lblFileList.BackColor = System.Drawing.SystemColors.Control
        Me.lblFileList.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFileList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFileList.Location = New System.Drawing.Point(15, 83)
        Me.lblFileList.Name = "lblFileList"
        Me.lblFileList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFileList.Size = New System.Drawing.Size(160, 13)
        Me.lblFileList.TabIndex = 22
        Me.lblFileList.Text = "Compiled Pressure File List:"
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.SystemColors.Control
        Me.lblInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInfo.Location = New System.Drawing.Point(15, 11)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInfo.Size = New System.Drawing.Size(145, 13)
        Me.lblInfo.TabIndex = 20
        Me.lblInfo.Text = "User Information:"
        '
        'lblMaxRangeUnits
        '
        Me.lblMaxRangeUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxRangeUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxRangeUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxRangeUnits.Location = New System.Drawing.Point(244, 214)
        Me.lblMaxRangeUnits.Name = "lblMaxRangeUnits"
        Me.lblMaxRangeUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxRangeUnits.Size = New System.Drawing.Size(33, 17)
        Me.lblMaxRangeUnits.TabIndex = 34
        Me.lblMaxRangeUnits.Text = "kPa"
        '
        'lblMeanPUnits
        '
        Me.lblMeanPUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblMeanPUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMeanPUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMeanPUnits.Location = New System.Drawing.Point(244, 197)
        Me.lblMeanPUnits.Name = "lblMeanPUnits"
        Me.lblMeanPUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMeanPUnits.Size = New System.Drawing.Size(33, 17)
        Me.lblMeanPUnits.TabIndex = 31
        Me.lblMeanPUnits.Text = "kPa"
        '
        'lblMaxPUnits
        '
        Me.lblMaxPUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxPUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxPUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxPUnits.Location = New System.Drawing.Point(244, 180)
        Me.lblMaxPUnits.Name = "lblMaxPUnits"
        Me.lblMaxPUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxPUnits.Size = New System.Drawing.Size(33, 17)
        Me.lblMaxPUnits.TabIndex = 28
        Me.lblMaxPUnits.Text = "kPa"
        '
        'lblRgCyc
        '
        Me.lblRgCyc.BackColor = System.Drawing.SystemColors.Control
        Me.lblRgCyc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRgCyc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRgCyc.Location = New System.Drawing.Point(284, 155)
        Me.lblRgCyc.Name = "lblRgCyc"
        Me.lblRgCyc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRgCyc.Size = New System.Drawing.Size(105, 13)
        Me.lblRgCyc.TabIndex = 35
        Me.lblRgCyc.Text = "Range, #Cycles"
        '
        'lblMaxRange
        '
        Me.lblMaxRange.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxRange.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMaxRange.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxRange.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxRange.Location = New System.Drawing.Point(156, 214)
        Me.lblMaxRange.Name = "lblMaxRange"
        Me.lblMaxRange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxRange.Size = New System.Drawing.Size(81, 17)
        Me.lblMaxRange.TabIndex = 33
        Me.lblMaxRange.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblMeanPressure
        '
        Me.lblMeanPressure.BackColor = System.Drawing.SystemColors.Control
        Me.lblMeanPressure.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMeanPressure.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMeanPressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMeanPressure.Location = New System.Drawing.Point(156, 197)
        Me.lblMeanPressure.Name = "lblMeanPressure"
        Me.lblMeanPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMeanPressure.Size = New System.Drawing.Size(81, 17)
        Me.lblMeanPressure.TabIndex = 30
        Me.lblMeanPressure.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblMaxPressure
        '
        Me.lblMaxPressure.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxPressure.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMaxPressure.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxPressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxPressure.Location = New System.Drawing.Point(156, 180)
        Me.lblMaxPressure.Name = "lblMaxPressure"
        Me.lblMaxPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxPressure.Size = New System.Drawing.Size(81, 17)
        Me.lblMaxPressure.TabIndex = 27
        Me.lblMaxPressure.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTime
        '
        Me.lblTime.BackColor = System.Drawing.SystemColors.Control
        Me.lblTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTime.Location = New System.Drawing.Point(156, 163)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTime.Size = New System.Drawing.Size(81, 17)
        Me.lblTime.TabIndex = 25
        Me.lblTime.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblMaxRg
        '
        Me.lblMaxRg.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxRg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxRg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxRg.Location = New System.Drawing.Point(15, 214)
        Me.lblMaxRg.Name = "lblMaxRg"
        Me.lblMaxRg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxRg.Size = New System.Drawing.Size(135, 17)
        Me.lblMaxRg.TabIndex = 32
        Me.lblMaxRg.Text = "Maximum Range:"
        '
        'lblMeanP
        '
        Me.lblMeanP.BackColor = System.Drawing.SystemColors.Control
        Me.lblMeanP.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMeanP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMeanP.Location = New System.Drawing.Point(15, 197)
        Me.lblMeanP.Name = "lblMeanP"
        Me.lblMeanP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMeanP.Size = New System.Drawing.Size(135, 17)
        Me.lblMeanP.TabIndex = 29
        Me.lblMeanP.Text = "Mean Pressure:"
        '
        'lblMaxP
        '
        Me.lblMaxP.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxP.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxP.Location = New System.Drawing.Point(15, 180)
        Me.lblMaxP.Name = "lblMaxP"
        Me.lblMaxP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxP.Size = New System.Drawing.Size(135, 17)
        Me.lblMaxP.TabIndex = 26
        Me.lblMaxP.Text = "Maximum Pressure:"
        '
        'lblTimeDay
        '
        Me.lblTimeDay.BackColor = System.Drawing.SystemColors.Control
        Me.lblTimeDay.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTimeDay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTimeDay.Location = New System.Drawing.Point(15, 163)
        Me.lblTimeDay.Name = "lblTimeDay"
        Me.lblTimeDay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTimeDay.Size = New System.Drawing.Size(209, 17)
        Me.lblTimeDay.TabIndex = 24
        Me.lblTimeDay.Text = "Time:                                                     days"
        '
        'frmViewSpectrum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(439, 285)
        Me.Controls.Add(Me.CmdHelp)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lstRangeFreq)
        Me.Controls.Add(Me.txtUserInfo)
        Me.Controls.Add(Me.lstFilelist)
        Me.Controls.Add(Me.lblFileList)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.lblMaxRangeUnits)
        Me.Controls.Add(Me.lblMeanPUnits)
        Me.Controls.Add(Me.lblMaxPUnits)
        Me.Controls.Add(Me.lblRgCyc)
        Me.Controls.Add(Me.lblMaxRange)
        Me.Controls.Add(Me.lblMeanPressure)
        Me.Controls.Add(Me.lblMaxPressure)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.lblMaxRg)
        Me.Controls.Add(Me.lblMeanP)
        Me.Controls.Add(Me.lblMaxP)
        Me.Controls.Add(Me.lblTimeDay)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmViewSpectrum"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Spectrum Viewer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents CmdHelp As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents lstRangeFreq As System.Windows.Forms.ListBox
    Public WithEvents txtUserInfo As System.Windows.Forms.TextBox
    Public WithEvents lstFilelist As System.Windows.Forms.ListBox
    Public WithEvents lblFileList As System.Windows.Forms.Label
    Public WithEvents lblInfo As System.Windows.Forms.Label
    Public WithEvents lblMaxRangeUnits As System.Windows.Forms.Label
    Public WithEvents lblMeanPUnits As System.Windows.Forms.Label
    Public WithEvents lblMaxPUnits As System.Windows.Forms.Label
    Public WithEvents lblRgCyc As System.Windows.Forms.Label
    Public WithEvents lblMaxRange As System.Windows.Forms.Label
    Public WithEvents lblMeanPressure As System.Windows.Forms.Label
    Public WithEvents lblMaxPressure As System.Windows.Forms.Label
    Public WithEvents lblTime As System.Windows.Forms.Label
    Public WithEvents lblMaxRg As System.Windows.Forms.Label
    Public WithEvents lblMeanP As System.Windows.Forms.Label
    Public WithEvents lblMaxP As System.Windows.Forms.Label
    Public WithEvents lblTimeDay As System.Windows.Forms.Label
#End Region
End Class

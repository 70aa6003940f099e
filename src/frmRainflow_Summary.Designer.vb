<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRainflow_Summary
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	Private components As System.ComponentModel.IContainer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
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
	Public WithEvents lblTimeOrig As System.Windows.Forms.Label
	Public WithEvents lblMeanLd As System.Windows.Forms.Label
	Public WithEvents lblMeanLdAll As System.Windows.Forms.Label
	Public WithEvents lblMaxRg As System.Windows.Forms.Label
	Public WithEvents lblMaxRgAllUnits As System.Windows.Forms.Label
	Public WithEvents lblMaxRgOrig As System.Windows.Forms.Label
	Public WithEvents lblTimeAllDays As System.Windows.Forms.Label
	Public WithEvents lblMaxLdAllUnits As System.Windows.Forms.Label
	Public WithEvents lblMeanLdAllUnits As System.Windows.Forms.Label
	Public WithEvents lblMeanLdOrig As System.Windows.Forms.Label
	Public WithEvents lblMaxLdAll As System.Windows.Forms.Label
	Public WithEvents lblMaxRgAll As System.Windows.Forms.Label
	Public WithEvents lblRainExistData As System.Windows.Forms.Label
    Public WithEvents cmdClose As System.Windows.Forms.Button
	Public WithEvents lblMeanLdOrigUnits As System.Windows.Forms.Label
	Public WithEvents lblMaxLdOrigUnits As System.Windows.Forms.Label
	Public WithEvents lblTimeOrigDays As System.Windows.Forms.Label
	Public WithEvents lblMaxRgOrigUnits As System.Windows.Forms.Label
	Public WithEvents lblOrigin As System.Windows.Forms.Label
	Public WithEvents lblSpmInd As System.Windows.Forms.Label
	Public WithEvents lblSpmIndVal As System.Windows.Forms.Label
	Public WithEvents lblSpmIndUnits As System.Windows.Forms.Label
	Public WithEvents lblMaxLd As System.Windows.Forms.Label
	Public WithEvents lblMaxLdOrig As System.Windows.Forms.Label
	Public WithEvents lblSpmDur As System.Windows.Forms.Label
	Public WithEvents lblRainNewData As System.Windows.Forms.Label
	Public WithEvents lblTimeAll As System.Windows.Forms.Label
	Friend WithEvents lblSSIType As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRainflow_Summary))
        Me.lblTimeOrig = New System.Windows.Forms.Label
        Me.lblMeanLd = New System.Windows.Forms.Label
        Me.lblMeanLdAll = New System.Windows.Forms.Label
        Me.lblMaxRg = New System.Windows.Forms.Label
        Me.lblMaxRgAllUnits = New System.Windows.Forms.Label
        Me.lblMaxRgOrig = New System.Windows.Forms.Label
        Me.lblTimeAllDays = New System.Windows.Forms.Label
        Me.lblMaxLdAllUnits = New System.Windows.Forms.Label
        Me.lblMeanLdAllUnits = New System.Windows.Forms.Label
        Me.lblMeanLdOrig = New System.Windows.Forms.Label
        Me.lblMaxLdAll = New System.Windows.Forms.Label
        Me.lblMaxRgAll = New System.Windows.Forms.Label
        Me.lblRainExistData = New System.Windows.Forms.Label
        Me.cmdClose = New System.Windows.Forms.Button
        Me.lblMeanLdOrigUnits = New System.Windows.Forms.Label
        Me.lblMaxLdOrigUnits = New System.Windows.Forms.Label
        Me.lblTimeOrigDays = New System.Windows.Forms.Label
        Me.lblMaxRgOrigUnits = New System.Windows.Forms.Label
        Me.lblOrigin = New System.Windows.Forms.Label
        Me.lblSpmInd = New System.Windows.Forms.Label
        Me.lblSpmIndVal = New System.Windows.Forms.Label
        Me.lblSpmIndUnits = New System.Windows.Forms.Label
        Me.lblMaxLd = New System.Windows.Forms.Label
        Me.lblMaxLdOrig = New System.Windows.Forms.Label
        Me.lblSpmDur = New System.Windows.Forms.Label
        Me.lblRainNewData = New System.Windows.Forms.Label
        Me.lblTimeAll = New System.Windows.Forms.Label
        Me.lblSSIType = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblTimeOrig
        '
        Me.lblTimeOrig.BackColor = System.Drawing.SystemColors.Control
        Me.lblTimeOrig.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTimeOrig.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTimeOrig.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTimeOrig.Location = New System.Drawing.Point(194, 44)
        Me.lblTimeOrig.Name = "lblTimeOrig"
        Me.lblTimeOrig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTimeOrig.Size = New System.Drawing.Size(57, 17)
        Me.lblTimeOrig.TabIndex = 41
        Me.lblTimeOrig.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblMeanLd
        '
        Me.lblMeanLd.BackColor = System.Drawing.SystemColors.Control
        Me.lblMeanLd.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMeanLd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMeanLd.Location = New System.Drawing.Point(9, 64)
        Me.lblMeanLd.Name = "lblMeanLd"
        Me.lblMeanLd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMeanLd.Size = New System.Drawing.Size(169, 17)
        Me.lblMeanLd.TabIndex = 40
        Me.lblMeanLd.Text = "Mean Stress:"
        '
        'lblMeanLdAll
        '
        Me.lblMeanLdAll.BackColor = System.Drawing.SystemColors.Control
        Me.lblMeanLdAll.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMeanLdAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMeanLdAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMeanLdAll.Location = New System.Drawing.Point(312, 64)
        Me.lblMeanLdAll.Name = "lblMeanLdAll"
        Me.lblMeanLdAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMeanLdAll.Size = New System.Drawing.Size(57, 17)
        Me.lblMeanLdAll.TabIndex = 39
        Me.lblMeanLdAll.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblMaxRg
        '
        Me.lblMaxRg.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxRg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxRg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxRg.Location = New System.Drawing.Point(9, 104)
        Me.lblMaxRg.Name = "lblMaxRg"
        Me.lblMaxRg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxRg.Size = New System.Drawing.Size(169, 17)
        Me.lblMaxRg.TabIndex = 38
        Me.lblMaxRg.Text = "Maximum Stress Range:"
        '
        'lblMaxRgAllUnits
        '
        Me.lblMaxRgAllUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxRgAllUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxRgAllUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxRgAllUnits.Location = New System.Drawing.Point(377, 104)
        Me.lblMaxRgAllUnits.Name = "lblMaxRgAllUnits"
        Me.lblMaxRgAllUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxRgAllUnits.Size = New System.Drawing.Size(33, 17)
        Me.lblMaxRgAllUnits.TabIndex = 37
        Me.lblMaxRgAllUnits.Text = "MPa"
        '
        'lblMaxRgOrig
        '
        Me.lblMaxRgOrig.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxRgOrig.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMaxRgOrig.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxRgOrig.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxRgOrig.Location = New System.Drawing.Point(194, 104)
        Me.lblMaxRgOrig.Name = "lblMaxRgOrig"
        Me.lblMaxRgOrig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxRgOrig.Size = New System.Drawing.Size(57, 17)
        Me.lblMaxRgOrig.TabIndex = 36
        Me.lblMaxRgOrig.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTimeAllDays
        '
        Me.lblTimeAllDays.BackColor = System.Drawing.SystemColors.Control
        Me.lblTimeAllDays.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTimeAllDays.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTimeAllDays.Location = New System.Drawing.Point(377, 44)
        Me.lblTimeAllDays.Name = "lblTimeAllDays"
        Me.lblTimeAllDays.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTimeAllDays.Size = New System.Drawing.Size(33, 17)
        Me.lblTimeAllDays.TabIndex = 35
        Me.lblTimeAllDays.Text = "Days"
        '
        'lblMaxLdAllUnits
        '
        Me.lblMaxLdAllUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxLdAllUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxLdAllUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxLdAllUnits.Location = New System.Drawing.Point(377, 84)
        Me.lblMaxLdAllUnits.Name = "lblMaxLdAllUnits"
        Me.lblMaxLdAllUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxLdAllUnits.Size = New System.Drawing.Size(33, 17)
        Me.lblMaxLdAllUnits.TabIndex = 34
        Me.lblMaxLdAllUnits.Text = "MPa"
        '
        'lblMeanLdAllUnits
        '
        Me.lblMeanLdAllUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblMeanLdAllUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMeanLdAllUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMeanLdAllUnits.Location = New System.Drawing.Point(377, 64)
        Me.lblMeanLdAllUnits.Name = "lblMeanLdAllUnits"
        Me.lblMeanLdAllUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMeanLdAllUnits.Size = New System.Drawing.Size(33, 17)
        Me.lblMeanLdAllUnits.TabIndex = 33
        Me.lblMeanLdAllUnits.Text = "MPa"
        '
        'lblMeanLdOrig
        '
        Me.lblMeanLdOrig.BackColor = System.Drawing.SystemColors.Control
        Me.lblMeanLdOrig.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMeanLdOrig.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMeanLdOrig.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMeanLdOrig.Location = New System.Drawing.Point(194, 64)
        Me.lblMeanLdOrig.Name = "lblMeanLdOrig"
        Me.lblMeanLdOrig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMeanLdOrig.Size = New System.Drawing.Size(57, 17)
        Me.lblMeanLdOrig.TabIndex = 32
        Me.lblMeanLdOrig.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblMaxLdAll
        '
        Me.lblMaxLdAll.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxLdAll.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMaxLdAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxLdAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxLdAll.Location = New System.Drawing.Point(312, 84)
        Me.lblMaxLdAll.Name = "lblMaxLdAll"
        Me.lblMaxLdAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxLdAll.Size = New System.Drawing.Size(57, 17)
        Me.lblMaxLdAll.TabIndex = 31
        Me.lblMaxLdAll.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblMaxRgAll
        '
        Me.lblMaxRgAll.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxRgAll.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMaxRgAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxRgAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxRgAll.Location = New System.Drawing.Point(312, 104)
        Me.lblMaxRgAll.Name = "lblMaxRgAll"
        Me.lblMaxRgAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxRgAll.Size = New System.Drawing.Size(57, 17)
        Me.lblMaxRgAll.TabIndex = 30
        Me.lblMaxRgAll.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblRainExistData
        '
        Me.lblRainExistData.BackColor = System.Drawing.SystemColors.Control
        Me.lblRainExistData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRainExistData.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRainExistData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRainExistData.Location = New System.Drawing.Point(145, 12)
        Me.lblRainExistData.Name = "lblRainExistData"
        Me.lblRainExistData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRainExistData.Size = New System.Drawing.Size(147, 17)
        Me.lblRainExistData.TabIndex = 29
        Me.lblRainExistData.Text = "Original data"
        Me.lblRainExistData.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClose.Location = New System.Drawing.Point(174, 178)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClose.Size = New System.Drawing.Size(97, 25)
        Me.cmdClose.TabIndex = 48
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'lblMeanLdOrigUnits
        '
        Me.lblMeanLdOrigUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblMeanLdOrigUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMeanLdOrigUnits.Enabled = False
        Me.lblMeanLdOrigUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMeanLdOrigUnits.Location = New System.Drawing.Point(257, 64)
        Me.lblMeanLdOrigUnits.Name = "lblMeanLdOrigUnits"
        Me.lblMeanLdOrigUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMeanLdOrigUnits.Size = New System.Drawing.Size(33, 17)
        Me.lblMeanLdOrigUnits.TabIndex = 53
        Me.lblMeanLdOrigUnits.Text = "MPa"
        '
        'lblMaxLdOrigUnits
        '
        Me.lblMaxLdOrigUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxLdOrigUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxLdOrigUnits.Enabled = False
        Me.lblMaxLdOrigUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxLdOrigUnits.Location = New System.Drawing.Point(257, 84)
        Me.lblMaxLdOrigUnits.Name = "lblMaxLdOrigUnits"
        Me.lblMaxLdOrigUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxLdOrigUnits.Size = New System.Drawing.Size(33, 17)
        Me.lblMaxLdOrigUnits.TabIndex = 52
        Me.lblMaxLdOrigUnits.Text = "MPa"
        '
        'lblTimeOrigDays
        '
        Me.lblTimeOrigDays.BackColor = System.Drawing.SystemColors.Control
        Me.lblTimeOrigDays.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTimeOrigDays.Enabled = False
        Me.lblTimeOrigDays.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTimeOrigDays.Location = New System.Drawing.Point(257, 44)
        Me.lblTimeOrigDays.Name = "lblTimeOrigDays"
        Me.lblTimeOrigDays.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTimeOrigDays.Size = New System.Drawing.Size(33, 17)
        Me.lblTimeOrigDays.TabIndex = 51
        Me.lblTimeOrigDays.Text = "Days"
        '
        'lblMaxRgOrigUnits
        '
        Me.lblMaxRgOrigUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxRgOrigUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxRgOrigUnits.Enabled = False
        Me.lblMaxRgOrigUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxRgOrigUnits.Location = New System.Drawing.Point(257, 104)
        Me.lblMaxRgOrigUnits.Name = "lblMaxRgOrigUnits"
        Me.lblMaxRgOrigUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxRgOrigUnits.Size = New System.Drawing.Size(33, 17)
        Me.lblMaxRgOrigUnits.TabIndex = 50
        Me.lblMaxRgOrigUnits.Text = "MPa"
        '
        'lblOrigin
        '
        Me.lblOrigin.BackColor = System.Drawing.SystemColors.Control
        Me.lblOrigin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOrigin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOrigin.Location = New System.Drawing.Point(9, 12)
        Me.lblOrigin.Name = "lblOrigin"
        Me.lblOrigin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOrigin.Size = New System.Drawing.Size(73, 17)
        Me.lblOrigin.TabIndex = 49
        Me.lblOrigin.Text = "Data Origin:"
        '
        'lblSpmInd
        '
        Me.lblSpmInd.BackColor = System.Drawing.SystemColors.Control
        Me.lblSpmInd.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSpmInd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSpmInd.Location = New System.Drawing.Point(9, 153)
        Me.lblSpmInd.Name = "lblSpmInd"
        Me.lblSpmInd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSpmInd.Size = New System.Drawing.Size(242, 17)
        Me.lblSpmInd.TabIndex = 47
        Me.lblSpmInd.Text = "Spectrum Indicator Cycles:"
        '
        'lblSpmIndVal
        '
        Me.lblSpmIndVal.BackColor = System.Drawing.SystemColors.Control
        Me.lblSpmIndVal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSpmIndVal.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSpmIndVal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSpmIndVal.Location = New System.Drawing.Point(260, 153)
        Me.lblSpmIndVal.Name = "lblSpmIndVal"
        Me.lblSpmIndVal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSpmIndVal.Size = New System.Drawing.Size(109, 17)
        Me.lblSpmIndVal.TabIndex = 46
        Me.lblSpmIndVal.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSpmIndUnits
        '
        Me.lblSpmIndUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblSpmIndUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSpmIndUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSpmIndUnits.Location = New System.Drawing.Point(377, 153)
        Me.lblSpmIndUnits.Name = "lblSpmIndUnits"
        Me.lblSpmIndUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSpmIndUnits.Size = New System.Drawing.Size(74, 17)
        Me.lblSpmIndUnits.TabIndex = 45
        Me.lblSpmIndUnits.Text = "Cycles/year"
        '
        'lblMaxLd
        '
        Me.lblMaxLd.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxLd.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxLd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxLd.Location = New System.Drawing.Point(9, 84)
        Me.lblMaxLd.Name = "lblMaxLd"
        Me.lblMaxLd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxLd.Size = New System.Drawing.Size(169, 17)
        Me.lblMaxLd.TabIndex = 44
        Me.lblMaxLd.Text = "Maximum Stress:"
        '
        'lblMaxLdOrig
        '
        Me.lblMaxLdOrig.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxLdOrig.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMaxLdOrig.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxLdOrig.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxLdOrig.Location = New System.Drawing.Point(194, 84)
        Me.lblMaxLdOrig.Name = "lblMaxLdOrig"
        Me.lblMaxLdOrig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxLdOrig.Size = New System.Drawing.Size(57, 17)
        Me.lblMaxLdOrig.TabIndex = 43
        Me.lblMaxLdOrig.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSpmDur
        '
        Me.lblSpmDur.BackColor = System.Drawing.SystemColors.Control
        Me.lblSpmDur.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSpmDur.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSpmDur.Location = New System.Drawing.Point(9, 44)
        Me.lblSpmDur.Name = "lblSpmDur"
        Me.lblSpmDur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSpmDur.Size = New System.Drawing.Size(169, 17)
        Me.lblSpmDur.TabIndex = 42
        Me.lblSpmDur.Text = "Spectrum Duration:"
        '
        'lblRainNewData
        '
        Me.lblRainNewData.BackColor = System.Drawing.SystemColors.Control
        Me.lblRainNewData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRainNewData.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRainNewData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRainNewData.Location = New System.Drawing.Point(305, 12)
        Me.lblRainNewData.Name = "lblRainNewData"
        Me.lblRainNewData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRainNewData.Size = New System.Drawing.Size(142, 17)
        Me.lblRainNewData.TabIndex = 28
        Me.lblRainNewData.Text = "All data"
        Me.lblRainNewData.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTimeAll
        '
        Me.lblTimeAll.BackColor = System.Drawing.SystemColors.Control
        Me.lblTimeAll.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTimeAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTimeAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTimeAll.Location = New System.Drawing.Point(312, 44)
        Me.lblTimeAll.Name = "lblTimeAll"
        Me.lblTimeAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTimeAll.Size = New System.Drawing.Size(57, 17)
        Me.lblTimeAll.TabIndex = 27
        Me.lblTimeAll.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSSIType
        '
        Me.lblSSIType.AutoSize = True
        Me.lblSSIType.Location = New System.Drawing.Point(9, 133)
        Me.lblSSIType.Name = "lblSSIType"
        Me.lblSSIType.Size = New System.Drawing.Size(88, 13)
        Me.lblSSIType.TabIndex = 54
        Me.lblSSIType.Text = "SN or Frac Mech"
        '
        'frmRainflow_Summary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(463, 213)
        Me.Controls.Add(Me.lblSSIType)
        Me.Controls.Add(Me.lblTimeOrig)
        Me.Controls.Add(Me.lblMeanLd)
        Me.Controls.Add(Me.lblMeanLdAll)
        Me.Controls.Add(Me.lblMaxRg)
        Me.Controls.Add(Me.lblMaxRgAllUnits)
        Me.Controls.Add(Me.lblMaxRgOrig)
        Me.Controls.Add(Me.lblTimeAllDays)
        Me.Controls.Add(Me.lblMaxLdAllUnits)
        Me.Controls.Add(Me.lblMeanLdAllUnits)
        Me.Controls.Add(Me.lblMeanLdOrig)
        Me.Controls.Add(Me.lblMaxLdAll)
        Me.Controls.Add(Me.lblMaxRgAll)
        Me.Controls.Add(Me.lblRainExistData)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lblMeanLdOrigUnits)
        Me.Controls.Add(Me.lblMaxLdOrigUnits)
        Me.Controls.Add(Me.lblTimeOrigDays)
        Me.Controls.Add(Me.lblMaxRgOrigUnits)
        Me.Controls.Add(Me.lblOrigin)
        Me.Controls.Add(Me.lblSpmInd)
        Me.Controls.Add(Me.lblSpmIndVal)
        Me.Controls.Add(Me.lblSpmIndUnits)
        Me.Controls.Add(Me.lblMaxLd)
        Me.Controls.Add(Me.lblMaxLdOrig)
        Me.Controls.Add(Me.lblSpmDur)
        Me.Controls.Add(Me.lblRainNewData)
        Me.Controls.Add(Me.lblTimeAll)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRainflow_Summary"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Load Characterization Data Summary"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class

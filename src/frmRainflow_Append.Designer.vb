<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmRainflow_Append
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer. 
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRainflow_Append))
        Me.lstNewFiles = New System.Windows.Forms.ListBox()
        Me.lstPressureList = New System.Windows.Forms.ListBox()
        Me.cmdOpenRgm = New System.Windows.Forms.Button()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.cmdSelect = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdRain = New System.Windows.Forms.Button()
        Me.lblConvFactUnits = New System.Windows.Forms.Label()
        Me.lblLoadtypeNEW = New System.Windows.Forms.Label()
        Me.lblLoadtype = New System.Windows.Forms.Label()
        Me.lblSelectedFiles = New System.Windows.Forms.Label()
        Me.lblconvAppend = New System.Windows.Forms.Label()
        Me.lblDays = New System.Windows.Forms.Label()
        Me.lblUserInfo = New System.Windows.Forms.Label()
        Me.lblPressureFiles = New System.Windows.Forms.Label()
        Me.lblNewUnits = New System.Windows.Forms.Label()
        Me.lblTotaltime = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.lblAppendData = New System.Windows.Forms.Label()
        Me.lblFileInfo = New System.Windows.Forms.Label()
        Me.lblOld_maxrange = New System.Windows.Forms.Label()
        Me.lblOldUnits = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblOrigUnits = New System.Windows.Forms.Label()
        Me.lblNewDataUnits = New System.Windows.Forms.Label()
        Me.lblConvFact = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.pbAppend = New System.Windows.Forms.ProgressBar()
        Me.lblStep1 = New System.Windows.Forms.Label()
        Me.lblInstructions = New System.Windows.Forms.Label()
        Me.lblStep2 = New System.Windows.Forms.Label()
        Me.lblStep3 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstNewFiles
        '
        Me.lstNewFiles.BackColor = System.Drawing.SystemColors.Control
        Me.lstNewFiles.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstNewFiles.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstNewFiles.Location = New System.Drawing.Point(32, 146)
        Me.lstNewFiles.Name = "lstNewFiles"
        Me.lstNewFiles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstNewFiles.Size = New System.Drawing.Size(320, 56)
        Me.lstNewFiles.TabIndex = 51
        '
        'lstPressureList
        '
        Me.lstPressureList.BackColor = System.Drawing.SystemColors.Control
        Me.lstPressureList.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstPressureList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstPressureList.Items.AddRange(New Object() {"lstPressureList"})
        Me.lstPressureList.Location = New System.Drawing.Point(32, 190)
        Me.lstPressureList.Name = "lstPressureList"
        Me.lstPressureList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstPressureList.Size = New System.Drawing.Size(320, 56)
        Me.lstPressureList.TabIndex = 40
        '
        'cmdOpenRgm
        '
        Me.cmdOpenRgm.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOpenRgm.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOpenRgm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOpenRgm.Location = New System.Drawing.Point(104, 16)
        Me.cmdOpenRgm.Name = "cmdOpenRgm"
        Me.cmdOpenRgm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOpenRgm.Size = New System.Drawing.Size(177, 25)
        Me.cmdOpenRgm.TabIndex = 35
        Me.cmdOpenRgm.Text = "&Open RGM or RGT File"
        Me.cmdOpenRgm.UseVisualStyleBackColor = False
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtDescription.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDescription.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDescription.Location = New System.Drawing.Point(32, 90)
        Me.txtDescription.MaxLength = 0
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(320, 69)
        Me.txtDescription.TabIndex = 38
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(287, 619)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(73, 25)
        Me.cmdHelp.TabIndex = 56
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'cmdSelect
        '
        Me.cmdSelect.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelect.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelect.Location = New System.Drawing.Point(86, 19)
        Me.cmdSelect.Name = "cmdSelect"
        Me.cmdSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelect.Size = New System.Drawing.Size(177, 25)
        Me.cmdSelect.TabIndex = 49
        Me.cmdSelect.Text = "&Select NEW Data File(s)"
        Me.cmdSelect.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(192, 619)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 53
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdRain
        '
        Me.cmdRain.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRain.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRain.Enabled = False
        Me.cmdRain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRain.Location = New System.Drawing.Point(41, 619)
        Me.cmdRain.Name = "cmdRain"
        Me.cmdRain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRain.Size = New System.Drawing.Size(129, 25)
        Me.cmdRain.TabIndex = 52
        Me.cmdRain.Text = "&Run Analysis"
        Me.cmdRain.UseVisualStyleBackColor = False
        '
        'lblConvFactUnits
        '
        Me.lblConvFactUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblConvFactUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConvFactUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblConvFactUnits.Location = New System.Drawing.Point(248, 106)
        Me.lblConvFactUnits.Name = "lblConvFactUnits"
        Me.lblConvFactUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConvFactUnits.Size = New System.Drawing.Size(114, 17)
        Me.lblConvFactUnits.TabIndex = 61
        Me.lblConvFactUnits.Text = "(NEW to OLD units)"
        '
        'lblLoadtypeNEW
        '
        Me.lblLoadtypeNEW.BackColor = System.Drawing.SystemColors.Control
        Me.lblLoadtypeNEW.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLoadtypeNEW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLoadtypeNEW.Location = New System.Drawing.Point(216, 85)
        Me.lblLoadtypeNEW.Name = "lblLoadtypeNEW"
        Me.lblLoadtypeNEW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLoadtypeNEW.Size = New System.Drawing.Size(73, 17)
        Me.lblLoadtypeNEW.TabIndex = 60
        Me.lblLoadtypeNEW.Text = "Stress"
        '
        'lblLoadtype
        '
        Me.lblLoadtype.BackColor = System.Drawing.SystemColors.Control
        Me.lblLoadtype.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLoadtype.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLoadtype.Location = New System.Drawing.Point(234, 262)
        Me.lblLoadtype.Name = "lblLoadtype"
        Me.lblLoadtype.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLoadtype.Size = New System.Drawing.Size(73, 17)
        Me.lblLoadtype.TabIndex = 59
        Me.lblLoadtype.Text = "Stress"
        '
        'lblSelectedFiles
        '
        Me.lblSelectedFiles.BackColor = System.Drawing.SystemColors.Control
        Me.lblSelectedFiles.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSelectedFiles.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSelectedFiles.Location = New System.Drawing.Point(1, 126)
        Me.lblSelectedFiles.Name = "lblSelectedFiles"
        Me.lblSelectedFiles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSelectedFiles.Size = New System.Drawing.Size(101, 17)
        Me.lblSelectedFiles.TabIndex = 50
        Me.lblSelectedFiles.Text = "Selected Files:"
        '
        'lblconvAppend
        '
        Me.lblconvAppend.BackColor = System.Drawing.SystemColors.Control
        Me.lblconvAppend.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblconvAppend.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblconvAppend.Enabled = False
        Me.lblconvAppend.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblconvAppend.Location = New System.Drawing.Point(152, 106)
        Me.lblconvAppend.Name = "lblconvAppend"
        Me.lblconvAppend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblconvAppend.Size = New System.Drawing.Size(89, 17)
        Me.lblconvAppend.TabIndex = 57
        Me.lblconvAppend.Text = "1.0"
        Me.lblconvAppend.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblDays
        '
        Me.lblDays.BackColor = System.Drawing.SystemColors.Control
        Me.lblDays.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDays.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDays.Location = New System.Drawing.Point(234, 284)
        Me.lblDays.Name = "lblDays"
        Me.lblDays.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDays.Size = New System.Drawing.Size(33, 17)
        Me.lblDays.TabIndex = 45
        Me.lblDays.Text = "days"
        '
        'lblUserInfo
        '
        Me.lblUserInfo.BackColor = System.Drawing.SystemColors.Control
        Me.lblUserInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUserInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUserInfo.Location = New System.Drawing.Point(30, 76)
        Me.lblUserInfo.Name = "lblUserInfo"
        Me.lblUserInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUserInfo.Size = New System.Drawing.Size(153, 17)
        Me.lblUserInfo.TabIndex = 37
        Me.lblUserInfo.Text = "User Information :"
        '
        'lblPressureFiles
        '
        Me.lblPressureFiles.BackColor = System.Drawing.SystemColors.Control
        Me.lblPressureFiles.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPressureFiles.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPressureFiles.Location = New System.Drawing.Point(30, 173)
        Me.lblPressureFiles.Name = "lblPressureFiles"
        Me.lblPressureFiles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPressureFiles.Size = New System.Drawing.Size(200, 22)
        Me.lblPressureFiles.TabIndex = 39
        Me.lblPressureFiles.Text = "Compiled Pressure File List:"
        '
        'lblNewUnits
        '
        Me.lblNewUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblNewUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNewUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNewUnits.Location = New System.Drawing.Point(24, 86)
        Me.lblNewUnits.Name = "lblNewUnits"
        Me.lblNewUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNewUnits.Size = New System.Drawing.Size(116, 17)
        Me.lblNewUnits.TabIndex = 47
        Me.lblNewUnits.Text = "Units of NEW data:"
        '
        'lblTotaltime
        '
        Me.lblTotaltime.BackColor = System.Drawing.SystemColors.Control
        Me.lblTotaltime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotaltime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotaltime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTotaltime.Location = New System.Drawing.Point(170, 282)
        Me.lblTotaltime.Name = "lblTotaltime"
        Me.lblTotaltime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotaltime.Size = New System.Drawing.Size(57, 17)
        Me.lblTotaltime.TabIndex = 44
        Me.lblTotaltime.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTime
        '
        Me.lblTime.BackColor = System.Drawing.SystemColors.Control
        Me.lblTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTime.Location = New System.Drawing.Point(24, 282)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTime.Size = New System.Drawing.Size(140, 19)
        Me.lblTime.TabIndex = 43
        Me.lblTime.Text = "Time (Data Duration):"
        '
        'lblAppendData
        '
        Me.lblAppendData.BackColor = System.Drawing.SystemColors.Control
        Me.lblAppendData.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAppendData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAppendData.Location = New System.Drawing.Point(24, 422)
        Me.lblAppendData.Name = "lblAppendData"
        Me.lblAppendData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAppendData.Size = New System.Drawing.Size(161, 17)
        Me.lblAppendData.TabIndex = 46
        Me.lblAppendData.Text = "Append New Data"
        '
        'lblFileInfo
        '
        Me.lblFileInfo.BackColor = System.Drawing.SystemColors.Control
        Me.lblFileInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFileInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFileInfo.Location = New System.Drawing.Point(1, 51)
        Me.lblFileInfo.Name = "lblFileInfo"
        Me.lblFileInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFileInfo.Size = New System.Drawing.Size(169, 17)
        Me.lblFileInfo.TabIndex = 36
        Me.lblFileInfo.Text = "Original File Information:"
        '
        'lblOld_maxrange
        '
        Me.lblOld_maxrange.BackColor = System.Drawing.SystemColors.Control
        Me.lblOld_maxrange.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOld_maxrange.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOld_maxrange.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOld_maxrange.Location = New System.Drawing.Point(152, 120)
        Me.lblOld_maxrange.Name = "lblOld_maxrange"
        Me.lblOld_maxrange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOld_maxrange.Size = New System.Drawing.Size(49, 17)
        Me.lblOld_maxrange.TabIndex = 55
        Me.lblOld_maxrange.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblOld_maxrange.Visible = False
        '
        'lblOldUnits
        '
        Me.lblOldUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblOldUnits.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOldUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOldUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOldUnits.Location = New System.Drawing.Point(170, 262)
        Me.lblOldUnits.Name = "lblOldUnits"
        Me.lblOldUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOldUnits.Size = New System.Drawing.Size(57, 17)
        Me.lblOldUnits.TabIndex = 42
        Me.lblOldUnits.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(80, 120)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(129, 17)
        Me.Label9.TabIndex = 54
        Me.Label9.Text = "Maximum Pressure Range:"
        Me.Label9.Visible = False
        '
        'lblOrigUnits
        '
        Me.lblOrigUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblOrigUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOrigUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOrigUnits.Location = New System.Drawing.Point(24, 262)
        Me.lblOrigUnits.Name = "lblOrigUnits"
        Me.lblOrigUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOrigUnits.Size = New System.Drawing.Size(140, 17)
        Me.lblOrigUnits.TabIndex = 41
        Me.lblOrigUnits.Text = "Units From Original File:"
        '
        'lblNewDataUnits
        '
        Me.lblNewDataUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblNewDataUnits.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNewDataUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNewDataUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNewDataUnits.Location = New System.Drawing.Point(152, 85)
        Me.lblNewDataUnits.Name = "lblNewDataUnits"
        Me.lblNewDataUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNewDataUnits.Size = New System.Drawing.Size(57, 17)
        Me.lblNewDataUnits.TabIndex = 48
        Me.lblNewDataUnits.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblConvFact
        '
        Me.lblConvFact.BackColor = System.Drawing.SystemColors.Control
        Me.lblConvFact.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConvFact.Enabled = False
        Me.lblConvFact.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblConvFact.Location = New System.Drawing.Point(24, 107)
        Me.lblConvFact.Name = "lblConvFact"
        Me.lblConvFact.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConvFact.Size = New System.Drawing.Size(116, 17)
        Me.lblConvFact.TabIndex = 58
        Me.lblConvFact.Text = "Conversion Factor:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lstPressureList)
        Me.GroupBox1.Controls.Add(Me.cmdOpenRgm)
        Me.GroupBox1.Controls.Add(Me.txtDescription)
        Me.GroupBox1.Controls.Add(Me.lblLoadtype)
        Me.GroupBox1.Controls.Add(Me.lblDays)
        Me.GroupBox1.Controls.Add(Me.lblUserInfo)
        Me.GroupBox1.Controls.Add(Me.lblPressureFiles)
        Me.GroupBox1.Controls.Add(Me.lblTotaltime)
        Me.GroupBox1.Controls.Add(Me.lblTime)
        Me.GroupBox1.Controls.Add(Me.lblFileInfo)
        Me.GroupBox1.Controls.Add(Me.lblOld_maxrange)
        Me.GroupBox1.Controls.Add(Me.lblOldUnits)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.lblOrigUnits)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 77)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(386, 311)
        Me.GroupBox1.TabIndex = 62
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.pbAppend)
        Me.GroupBox2.Controls.Add(Me.lstNewFiles)
        Me.GroupBox2.Controls.Add(Me.cmdSelect)
        Me.GroupBox2.Controls.Add(Me.lblConvFactUnits)
        Me.GroupBox2.Controls.Add(Me.lblLoadtypeNEW)
        Me.GroupBox2.Controls.Add(Me.lblSelectedFiles)
        Me.GroupBox2.Controls.Add(Me.lblconvAppend)
        Me.GroupBox2.Controls.Add(Me.lblNewUnits)
        Me.GroupBox2.Controls.Add(Me.lblNewDataUnits)
        Me.GroupBox2.Controls.Add(Me.lblConvFact)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 397)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(386, 211)
        Me.GroupBox2.TabIndex = 63
        Me.GroupBox2.TabStop = False
        '
        'pbAppend
        '
        Me.pbAppend.Location = New System.Drawing.Point(32, 50)
        Me.pbAppend.Name = "pbAppend"
        Me.pbAppend.Size = New System.Drawing.Size(320, 23)
        Me.pbAppend.Step = 1
        Me.pbAppend.TabIndex = 62
        Me.pbAppend.Visible = False
        '
        'lblStep1
        '
        Me.lblStep1.BackColor = System.Drawing.SystemColors.Control
        Me.lblStep1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStep1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStep1.Location = New System.Drawing.Point(9, 25)
        Me.lblStep1.Name = "lblStep1"
        Me.lblStep1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStep1.Size = New System.Drawing.Size(331, 16)
        Me.lblStep1.TabIndex = 65
        Me.lblStep1.Text = "1. Open existing range-mean (*.rgm) file."
        '
        'lblInstructions
        '
        Me.lblInstructions.BackColor = System.Drawing.SystemColors.Control
        Me.lblInstructions.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInstructions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInstructions.Location = New System.Drawing.Point(9, 8)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInstructions.Size = New System.Drawing.Size(113, 17)
        Me.lblInstructions.TabIndex = 64
        Me.lblInstructions.Text = "Instructions:"
        '
        'lblStep2
        '
        Me.lblStep2.BackColor = System.Drawing.SystemColors.Control
        Me.lblStep2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStep2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStep2.Location = New System.Drawing.Point(9, 41)
        Me.lblStep2.Name = "lblStep2"
        Me.lblStep2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStep2.Size = New System.Drawing.Size(331, 17)
        Me.lblStep2.TabIndex = 66
        Me.lblStep2.Text = "2. Edit descriptive text block."
        '
        'lblStep3
        '
        Me.lblStep3.BackColor = System.Drawing.SystemColors.Control
        Me.lblStep3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStep3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStep3.Location = New System.Drawing.Point(9, 57)
        Me.lblStep3.Name = "lblStep3"
        Me.lblStep3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStep3.Size = New System.Drawing.Size(331, 17)
        Me.lblStep3.TabIndex = 67
        Me.lblStep3.Text = "3. Perform RAINFLOW analysis"
        '
        'frmRainflow_Append
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(406, 655)
        Me.Controls.Add(Me.lblStep1)
        Me.Controls.Add(Me.lblInstructions)
        Me.Controls.Add(Me.lblStep2)
        Me.Controls.Add(Me.lblStep3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdRain)
        Me.Controls.Add(Me.lblAppendData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRainflow_Append"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Append Rainflow Analysis"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents lstNewFiles As System.Windows.Forms.ListBox
    Public WithEvents lstPressureList As System.Windows.Forms.ListBox
    Public WithEvents cmdOpenRgm As System.Windows.Forms.Button
    Public WithEvents txtDescription As System.Windows.Forms.TextBox
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Public WithEvents cmdSelect As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdRain As System.Windows.Forms.Button
    Public WithEvents lblConvFactUnits As System.Windows.Forms.Label
    Public WithEvents lblLoadtypeNEW As System.Windows.Forms.Label
    Public WithEvents lblLoadtype As System.Windows.Forms.Label
    Public WithEvents lblSelectedFiles As System.Windows.Forms.Label
    Public WithEvents lblconvAppend As System.Windows.Forms.Label
    Public WithEvents lblDays As System.Windows.Forms.Label
    Public WithEvents lblUserInfo As System.Windows.Forms.Label
    Public WithEvents lblPressureFiles As System.Windows.Forms.Label
    Public WithEvents lblNewUnits As System.Windows.Forms.Label
    Public WithEvents lblTotaltime As System.Windows.Forms.Label
    Public WithEvents lblTime As System.Windows.Forms.Label
    Public WithEvents lblAppendData As System.Windows.Forms.Label
    Public WithEvents lblFileInfo As System.Windows.Forms.Label
    Public WithEvents lblOld_maxrange As System.Windows.Forms.Label
    Public WithEvents lblOldUnits As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents lblOrigUnits As System.Windows.Forms.Label
    Public WithEvents lblNewDataUnits As System.Windows.Forms.Label
    Public WithEvents lblConvFact As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents lblStep1 As System.Windows.Forms.Label
    Public WithEvents lblInstructions As System.Windows.Forms.Label
    Public WithEvents lblStep2 As System.Windows.Forms.Label
    Public WithEvents lblStep3 As System.Windows.Forms.Label
    Friend WithEvents pbAppend As System.Windows.Forms.ProgressBar
End Class

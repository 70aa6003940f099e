<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFinalResultsGraph
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    Public WithEvents cboLoads As System.Windows.Forms.ComboBox
    Public WithEvents txtRainYAxis As System.Windows.Forms.TextBox
    Public WithEvents cmdRainRefresh As System.Windows.Forms.Button
    Public WithEvents cmdMovePrev As System.Windows.Forms.Button
    Public WithEvents cmdMoveNext As System.Windows.Forms.Button
    Public WithEvents PicDelr As System.Windows.Forms.PictureBox
    Public WithEvents cboMultiStress As System.Windows.Forms.ComboBox
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents cmdCharta As System.Windows.Forms.Button
    Public WithEvents cmdChartc As System.Windows.Forms.Button
    Public WithEvents cmdFracChrtFAD As System.Windows.Forms.Button
    Public WithEvents lblRainYAxis As System.Windows.Forms.Label
    Public WithEvents lblMultiStress As System.Windows.Forms.Label
    Friend WithEvents chrtFinal As C1.Win.C1Chart.C1Chart
    Friend WithEvents chrtRainflow3D As C1.Win.C1Chart3D.C1Chart3D

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFinalResultsGraph))
        Me.cboLoads = New System.Windows.Forms.ComboBox
        Me.txtRainYAxis = New System.Windows.Forms.TextBox
        Me.cmdRainRefresh = New System.Windows.Forms.Button
        Me.cmdMovePrev = New System.Windows.Forms.Button
        Me.cmdMoveNext = New System.Windows.Forms.Button
        Me.PicDelr = New System.Windows.Forms.PictureBox
        Me.cboMultiStress = New System.Windows.Forms.ComboBox
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdCharta = New System.Windows.Forms.Button
        Me.cmdChartc = New System.Windows.Forms.Button
        Me.cmdFracChrtFAD = New System.Windows.Forms.Button
        Me.lblRainYAxis = New System.Windows.Forms.Label
        Me.lblMultiStress = New System.Windows.Forms.Label
        Me.chrtFinal = New C1.Win.C1Chart.C1Chart
        Me.chrtRainflow3D = New C1.Win.C1Chart3D.C1Chart3D
        CType(Me.PicDelr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chrtFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chrtRainflow3D, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboLoads
        '
        Me.cboLoads.BackColor = System.Drawing.SystemColors.Window
        Me.cboLoads.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboLoads.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboLoads.Items.AddRange(New Object() {"Load Histogram", "Load History", "Load Rate Histogram", "R-ratio Histogram"})
        Me.cboLoads.Location = New System.Drawing.Point(9, 489)
        Me.cboLoads.Name = "cboLoads"
        Me.cboLoads.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboLoads.Size = New System.Drawing.Size(145, 21)
        Me.cboLoads.TabIndex = 27
        '
        'txtRainYAxis
        '
        Me.txtRainYAxis.AcceptsReturn = True
        Me.txtRainYAxis.BackColor = System.Drawing.SystemColors.Window
        Me.txtRainYAxis.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRainYAxis.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRainYAxis.Location = New System.Drawing.Point(409, 487)
        Me.txtRainYAxis.MaxLength = 0
        Me.txtRainYAxis.Name = "txtRainYAxis"
        Me.txtRainYAxis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRainYAxis.Size = New System.Drawing.Size(49, 20)
        Me.txtRainYAxis.TabIndex = 26
        '
        'cmdRainRefresh
        '
        Me.cmdRainRefresh.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRainRefresh.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRainRefresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRainRefresh.Location = New System.Drawing.Point(225, 487)
        Me.cmdRainRefresh.Name = "cmdRainRefresh"
        Me.cmdRainRefresh.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRainRefresh.Size = New System.Drawing.Size(81, 23)
        Me.cmdRainRefresh.TabIndex = 25
        Me.cmdRainRefresh.Text = "Refresh Chart"
        Me.cmdRainRefresh.UseVisualStyleBackColor = False
        '
        'cmdMovePrev
        '
        Me.cmdMovePrev.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMovePrev.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMovePrev.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMovePrev.Image = CType(resources.GetObject("cmdMovePrev.Image"), System.Drawing.Image)
        Me.cmdMovePrev.Location = New System.Drawing.Point(165, 487)
        Me.cmdMovePrev.Name = "cmdMovePrev"
        Me.cmdMovePrev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMovePrev.Size = New System.Drawing.Size(25, 25)
        Me.cmdMovePrev.TabIndex = 29
        Me.cmdMovePrev.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdMovePrev.UseVisualStyleBackColor = False
        '
        'cmdMoveNext
        '
        Me.cmdMoveNext.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMoveNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMoveNext.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMoveNext.Image = CType(resources.GetObject("cmdMoveNext.Image"), System.Drawing.Image)
        Me.cmdMoveNext.Location = New System.Drawing.Point(197, 487)
        Me.cmdMoveNext.Name = "cmdMoveNext"
        Me.cmdMoveNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMoveNext.Size = New System.Drawing.Size(25, 25)
        Me.cmdMoveNext.TabIndex = 28
        Me.cmdMoveNext.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdMoveNext.UseVisualStyleBackColor = False
        '
        'PicDelr
        '
        Me.PicDelr.BackColor = System.Drawing.SystemColors.HighlightText
        Me.PicDelr.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicDelr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PicDelr.Image = CType(resources.GetObject("PicDelr.Image"), System.Drawing.Image)
        Me.PicDelr.Location = New System.Drawing.Point(29, 152)
        Me.PicDelr.Name = "PicDelr"
        Me.PicDelr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicDelr.Size = New System.Drawing.Size(25, 25)
        Me.PicDelr.TabIndex = 24
        Me.PicDelr.TabStop = False
        Me.PicDelr.Visible = False
        '
        'cboMultiStress
        '
        Me.cboMultiStress.BackColor = System.Drawing.SystemColors.Window
        Me.cboMultiStress.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboMultiStress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboMultiStress.Location = New System.Drawing.Point(241, 435)
        Me.cboMultiStress.Name = "cboMultiStress"
        Me.cboMultiStress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboMultiStress.Size = New System.Drawing.Size(137, 21)
        Me.cboMultiStress.TabIndex = 22
        Me.cboMultiStress.Visible = False
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(313, 407)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(145, 25)
        Me.cmdHelp.TabIndex = 21
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(161, 407)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(145, 25)
        Me.cmdCancel.TabIndex = 20
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdd.Location = New System.Drawing.Point(9, 407)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdd.Size = New System.Drawing.Size(145, 25)
        Me.cmdAdd.TabIndex = 19
        Me.cmdAdd.Text = "&Add to Final Results Page"
        Me.cmdAdd.UseVisualStyleBackColor = False
        '
        'cmdCharta
        '
        Me.cmdCharta.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCharta.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCharta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCharta.Location = New System.Drawing.Point(161, 459)
        Me.cmdCharta.Name = "cmdCharta"
        Me.cmdCharta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCharta.Size = New System.Drawing.Size(145, 25)
        Me.cmdCharta.TabIndex = 18
        Me.cmdCharta.Text = "Chart Flaw Depth vs Time"
        Me.cmdCharta.UseVisualStyleBackColor = False
        Me.cmdCharta.Visible = False
        '
        'cmdChartc
        '
        Me.cmdChartc.BackColor = System.Drawing.SystemColors.Control
        Me.cmdChartc.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdChartc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdChartc.Location = New System.Drawing.Point(9, 459)
        Me.cmdChartc.Name = "cmdChartc"
        Me.cmdChartc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdChartc.Size = New System.Drawing.Size(145, 25)
        Me.cmdChartc.TabIndex = 17
        Me.cmdChartc.Text = "Chart Flaw Length vs Time"
        Me.cmdChartc.UseVisualStyleBackColor = False
        Me.cmdChartc.Visible = False
        '
        'cmdFracChrtFAD
        '
        Me.cmdFracChrtFAD.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFracChrtFAD.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFracChrtFAD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFracChrtFAD.Location = New System.Drawing.Point(313, 459)
        Me.cmdFracChrtFAD.Name = "cmdFracChrtFAD"
        Me.cmdFracChrtFAD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFracChrtFAD.Size = New System.Drawing.Size(145, 25)
        Me.cmdFracChrtFAD.TabIndex = 16
        Me.cmdFracChrtFAD.Text = "Chart FAD"
        Me.cmdFracChrtFAD.UseVisualStyleBackColor = False
        Me.cmdFracChrtFAD.Visible = False
        '
        'lblRainYAxis
        '
        Me.lblRainYAxis.BackColor = System.Drawing.SystemColors.Control
        Me.lblRainYAxis.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRainYAxis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRainYAxis.Location = New System.Drawing.Point(337, 489)
        Me.lblRainYAxis.Name = "lblRainYAxis"
        Me.lblRainYAxis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRainYAxis.Size = New System.Drawing.Size(65, 17)
        Me.lblRainYAxis.TabIndex = 30
        Me.lblRainYAxis.Text = "Y Axis Max.:"
        Me.lblRainYAxis.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblMultiStress
        '
        Me.lblMultiStress.BackColor = System.Drawing.SystemColors.Control
        Me.lblMultiStress.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMultiStress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMultiStress.Location = New System.Drawing.Point(97, 439)
        Me.lblMultiStress.Name = "lblMultiStress"
        Me.lblMultiStress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMultiStress.Size = New System.Drawing.Size(137, 13)
        Me.lblMultiStress.TabIndex = 23
        Me.lblMultiStress.Text = "Select Stress Case to View:"
        Me.lblMultiStress.Visible = False
        '
        'chrtFinal
        '
        Me.chrtFinal.BackColor = System.Drawing.Color.White
        Me.chrtFinal.Location = New System.Drawing.Point(9, 12)
        Me.chrtFinal.Name = "chrtFinal"
        Me.chrtFinal.PropBag = resources.GetString("chrtFinal.PropBag")
        Me.chrtFinal.Size = New System.Drawing.Size(449, 380)
        Me.chrtFinal.TabIndex = 31
        '
        'chrtRainflow3D
        '
        Me.chrtRainflow3D.BackColor = System.Drawing.Color.Transparent
        Me.chrtRainflow3D.ForeColor = System.Drawing.Color.Black
        Me.chrtRainflow3D.Location = New System.Drawing.Point(9, 12)
        Me.chrtRainflow3D.Name = "chrtRainflow3D"
        Me.chrtRainflow3D.PropBag = resources.GetString("chrtRainflow3D.PropBag")
        Me.chrtRainflow3D.Size = New System.Drawing.Size(449, 380)
        Me.chrtRainflow3D.TabIndex = 43
        '
        'frmFinalResultsGraph
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(473, 531)
        Me.Controls.Add(Me.cboLoads)
        Me.Controls.Add(Me.txtRainYAxis)
        Me.Controls.Add(Me.cmdRainRefresh)
        Me.Controls.Add(Me.cmdMovePrev)
        Me.Controls.Add(Me.cmdMoveNext)
        Me.Controls.Add(Me.PicDelr)
        Me.Controls.Add(Me.cboMultiStress)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdCharta)
        Me.Controls.Add(Me.cmdChartc)
        Me.Controls.Add(Me.cmdFracChrtFAD)
        Me.Controls.Add(Me.lblRainYAxis)
        Me.Controls.Add(Me.lblMultiStress)
        Me.Controls.Add(Me.chrtFinal)
        Me.Controls.Add(Me.chrtRainflow3D)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFinalResultsGraph"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Final Results"
        CType(Me.PicDelr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chrtFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chrtRainflow3D, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTitlePage
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code."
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
	Public WithEvents lblCompleteDate As System.Windows.Forms.Label
	Public WithEvents lblCompanyInfo As System.Windows.Forms.Label
	Public WithEvents lblCompleteBy As System.Windows.Forms.Label
	Public WithEvents lblProjectNo As System.Windows.Forms.Label
	Public WithEvents txtCompleteDate As System.Windows.Forms.TextBox
	Public WithEvents txtCompanyInfo As System.Windows.Forms.TextBox
	Public WithEvents txtCompleteBy As System.Windows.Forms.TextBox
	Public WithEvents txtProjectNo As System.Windows.Forms.TextBox
	Public WithEvents txtAnalysisTitle As System.Windows.Forms.TextBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents CmdHelp As System.Windows.Forms.Button
	Public WithEvents lblAnalysis As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTitlePage))
        Me.lblCompleteDate = New System.Windows.Forms.Label
        Me.lblCompanyInfo = New System.Windows.Forms.Label
        Me.lblCompleteBy = New System.Windows.Forms.Label
        Me.lblProjectNo = New System.Windows.Forms.Label
        Me.txtCompleteDate = New System.Windows.Forms.TextBox
        Me.txtCompanyInfo = New System.Windows.Forms.TextBox
        Me.txtCompleteBy = New System.Windows.Forms.TextBox
        Me.txtProjectNo = New System.Windows.Forms.TextBox
        Me.txtAnalysisTitle = New System.Windows.Forms.TextBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.CmdHelp = New System.Windows.Forms.Button
        Me.lblAnalysis = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblCompleteDate
        '
        Me.lblCompleteDate.BackColor = System.Drawing.SystemColors.Control
        Me.lblCompleteDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompleteDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCompleteDate.Location = New System.Drawing.Point(180, 67)
        Me.lblCompleteDate.Name = "lblCompleteDate"
        Me.lblCompleteDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompleteDate.Size = New System.Drawing.Size(105, 17)
        Me.lblCompleteDate.TabIndex = 17
        Me.lblCompleteDate.Text = "Completion Date:"
        '
        'lblCompanyInfo
        '
        Me.lblCompanyInfo.BackColor = System.Drawing.SystemColors.Control
        Me.lblCompanyInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompanyInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCompanyInfo.Location = New System.Drawing.Point(12, 168)
        Me.lblCompanyInfo.Name = "lblCompanyInfo"
        Me.lblCompanyInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompanyInfo.Size = New System.Drawing.Size(105, 17)
        Me.lblCompanyInfo.TabIndex = 21
        Me.lblCompanyInfo.Text = "Company Information:"
        '
        'lblCompleteBy
        '
        Me.lblCompleteBy.BackColor = System.Drawing.SystemColors.Control
        Me.lblCompleteBy.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCompleteBy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCompleteBy.Location = New System.Drawing.Point(12, 111)
        Me.lblCompleteBy.Name = "lblCompleteBy"
        Me.lblCompleteBy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCompleteBy.Size = New System.Drawing.Size(105, 17)
        Me.lblCompleteBy.TabIndex = 19
        Me.lblCompleteBy.Text = "Completed By:"
        '
        'lblProjectNo
        '
        Me.lblProjectNo.BackColor = System.Drawing.SystemColors.Control
        Me.lblProjectNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProjectNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProjectNo.Location = New System.Drawing.Point(12, 67)
        Me.lblProjectNo.Name = "lblProjectNo"
        Me.lblProjectNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProjectNo.Size = New System.Drawing.Size(105, 17)
        Me.lblProjectNo.TabIndex = 15
        Me.lblProjectNo.Text = "Project Number:"
        '
        'txtCompleteDate
        '
        Me.txtCompleteDate.AcceptsReturn = True
        Me.txtCompleteDate.BackColor = System.Drawing.SystemColors.Window
        Me.txtCompleteDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCompleteDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCompleteDate.Location = New System.Drawing.Point(180, 85)
        Me.txtCompleteDate.MaxLength = 0
        Me.txtCompleteDate.Name = "txtCompleteDate"
        Me.txtCompleteDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCompleteDate.Size = New System.Drawing.Size(129, 20)
        Me.txtCompleteDate.TabIndex = 18
        '
        'txtCompanyInfo
        '
        Me.txtCompanyInfo.AcceptsReturn = True
        Me.txtCompanyInfo.BackColor = System.Drawing.SystemColors.Window
        Me.txtCompanyInfo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCompanyInfo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCompanyInfo.Location = New System.Drawing.Point(12, 187)
        Me.txtCompanyInfo.MaxLength = 0
        Me.txtCompanyInfo.Multiline = True
        Me.txtCompanyInfo.Name = "txtCompanyInfo"
        Me.txtCompanyInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCompanyInfo.Size = New System.Drawing.Size(297, 89)
        Me.txtCompanyInfo.TabIndex = 22
        '
        'txtCompleteBy
        '
        Me.txtCompleteBy.AcceptsReturn = True
        Me.txtCompleteBy.BackColor = System.Drawing.SystemColors.Window
        Me.txtCompleteBy.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCompleteBy.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCompleteBy.Location = New System.Drawing.Point(12, 129)
        Me.txtCompleteBy.MaxLength = 0
        Me.txtCompleteBy.Multiline = True
        Me.txtCompleteBy.Name = "txtCompleteBy"
        Me.txtCompleteBy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCompleteBy.Size = New System.Drawing.Size(297, 33)
        Me.txtCompleteBy.TabIndex = 20
        '
        'txtProjectNo
        '
        Me.txtProjectNo.AcceptsReturn = True
        Me.txtProjectNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtProjectNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtProjectNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtProjectNo.Location = New System.Drawing.Point(12, 85)
        Me.txtProjectNo.MaxLength = 0
        Me.txtProjectNo.Name = "txtProjectNo"
        Me.txtProjectNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtProjectNo.Size = New System.Drawing.Size(129, 20)
        Me.txtProjectNo.TabIndex = 16
        '
        'txtAnalysisTitle
        '
        Me.txtAnalysisTitle.AcceptsReturn = True
        Me.txtAnalysisTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtAnalysisTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAnalysisTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAnalysisTitle.Location = New System.Drawing.Point(12, 25)
        Me.txtAnalysisTitle.MaxLength = 0
        Me.txtAnalysisTitle.Multiline = True
        Me.txtAnalysisTitle.Name = "txtAnalysisTitle"
        Me.txtAnalysisTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAnalysisTitle.Size = New System.Drawing.Size(297, 33)
        Me.txtAnalysisTitle.TabIndex = 14
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(12, 283)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(137, 25)
        Me.cmdOK.TabIndex = 23
        Me.cmdOK.Text = "&Add to Final Results Page"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(156, 283)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 24
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'CmdHelp
        '
        Me.CmdHelp.BackColor = System.Drawing.SystemColors.Control
        Me.CmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdHelp.Location = New System.Drawing.Point(236, 283)
        Me.CmdHelp.Name = "CmdHelp"
        Me.CmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdHelp.Size = New System.Drawing.Size(73, 25)
        Me.CmdHelp.TabIndex = 25
        Me.CmdHelp.Text = "&Help"
        Me.CmdHelp.UseVisualStyleBackColor = False
        '
        'lblAnalysis
        '
        Me.lblAnalysis.BackColor = System.Drawing.SystemColors.Control
        Me.lblAnalysis.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAnalysis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAnalysis.Location = New System.Drawing.Point(12, 9)
        Me.lblAnalysis.Name = "lblAnalysis"
        Me.lblAnalysis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAnalysis.Size = New System.Drawing.Size(105, 17)
        Me.lblAnalysis.TabIndex = 13
        Me.lblAnalysis.Text = "Analysis Title:"
        '
        'frmTitlePage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(327, 321)
        Me.Controls.Add(Me.lblCompleteDate)
        Me.Controls.Add(Me.lblCompanyInfo)
        Me.Controls.Add(Me.lblCompleteBy)
        Me.Controls.Add(Me.lblProjectNo)
        Me.Controls.Add(Me.txtCompleteDate)
        Me.Controls.Add(Me.txtCompanyInfo)
        Me.Controls.Add(Me.txtCompleteBy)
        Me.Controls.Add(Me.txtProjectNo)
        Me.Controls.Add(Me.txtAnalysisTitle)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.CmdHelp)
        Me.Controls.Add(Me.lblAnalysis)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTitlePage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Title Page Information"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDefineSpectrum
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents lblRangeFreq As System.Windows.Forms.Label
	Public WithEvents txtRangeFreq As System.Windows.Forms.TextBox
	Public WithEvents lblTime As System.Windows.Forms.Label
	Public WithEvents txtTime As System.Windows.Forms.TextBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents CmdHelp As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lblRangeFreq = New System.Windows.Forms.Label
		Me.txtRangeFreq = New System.Windows.Forms.TextBox
		Me.lblTime = New System.Windows.Forms.Label
		Me.txtTime = New System.Windows.Forms.TextBox
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.CmdHelp = New System.Windows.Forms.Button
		Me.SuspendLayout()
		Me.lblRangeFreq.Location = New System.Drawing.Point(12, 9)
		Me.lblRangeFreq.Size = New System.Drawing.Size(288, 17)
		Me.lblRangeFreq.Name = "lblRangeFreq"
		Me.lblRangeFreq.Text = "Range, Cycles (one step a line):"
		Me.txtRangeFreq.Location = New System.Drawing.Point(12, 29)
		Me.txtRangeFreq.Size = New System.Drawing.Size(288, 150)
		Me.txtRangeFreq.Multiline = True
		Me.txtRangeFreq.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtRangeFreq.AcceptsReturn = True
		Me.txtRangeFreq.Name = "txtRangeFreq"
		Me.txtRangeFreq.TabIndex = 0
		Me.lblTime.Location = New System.Drawing.Point(12, 193)
		Me.lblTime.Size = New System.Drawing.Size(190, 17)
		Me.lblTime.Name = "lblTime"
		Me.lblTime.Text = "Spectrum Time (days):"
		Me.txtTime.Location = New System.Drawing.Point(210, 190)
		Me.txtTime.Size = New System.Drawing.Size(90, 20)
		Me.txtTime.Name = "txtTime"
		Me.txtTime.TabIndex = 1
		Me.cmdOK.Location = New System.Drawing.Point(12, 222)
		Me.cmdOK.Size = New System.Drawing.Size(88, 25)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Text = "OK"
		Me.cmdOK.TabIndex = 2
		Me.cmdCancel.Location = New System.Drawing.Point(112, 222)
		Me.cmdCancel.Size = New System.Drawing.Size(88, 25)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.TabIndex = 3
		Me.CmdHelp.Location = New System.Drawing.Point(212, 222)
		Me.CmdHelp.Size = New System.Drawing.Size(88, 25)
		Me.CmdHelp.Name = "CmdHelp"
		Me.CmdHelp.Text = "&Help"
		Me.CmdHelp.TabIndex = 4
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(314, 259)
		Me.Controls.Add(Me.lblRangeFreq)
		Me.Controls.Add(Me.txtRangeFreq)
		Me.Controls.Add(Me.lblTime)
		Me.Controls.Add(Me.txtTime)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.CmdHelp)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmDefineSpectrum"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Create Spectrum"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class

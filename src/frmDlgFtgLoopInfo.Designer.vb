<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDlgFtgLoopInfo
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
	Public WithEvents lblInfo As System.Windows.Forms.Label
	Public WithEvents cmdViewEach As System.Windows.Forms.Button
	Public WithEvents cmdRunAll As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lblInfo = New System.Windows.Forms.Label
		Me.cmdViewEach = New System.Windows.Forms.Button
		Me.cmdRunAll = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'lblInfo
		'
		Me.lblInfo.Location = New System.Drawing.Point(12, 12)
		Me.lblInfo.Size = New System.Drawing.Size(360, 48)
		Me.lblInfo.Name = "lblInfo"
		Me.lblInfo.Text = "The stresses hold several cases. View and chart each case, or calculate all cases continuously?"
		'
		'cmdViewEach
		'
		Me.cmdViewEach.Location = New System.Drawing.Point(12, 70)
		Me.cmdViewEach.Size = New System.Drawing.Size(116, 25)
		Me.cmdViewEach.Name = "cmdViewEach"
		Me.cmdViewEach.Text = "&View Each Case"
		Me.cmdViewEach.TabIndex = 0
		'
		'cmdRunAll
		'
		Me.cmdRunAll.Location = New System.Drawing.Point(134, 70)
		Me.cmdRunAll.Size = New System.Drawing.Size(116, 25)
		Me.cmdRunAll.Name = "cmdRunAll"
		Me.cmdRunAll.Text = "&Calculate All"
		Me.cmdRunAll.TabIndex = 1
		'
		'cmdCancel
		'
		Me.cmdCancel.Location = New System.Drawing.Point(256, 70)
		Me.cmdCancel.Size = New System.Drawing.Size(116, 25)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.TabIndex = 2
		'
		'frmDlgFtgLoopInfo
		'
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(384, 107)
		Me.Controls.Add(Me.lblInfo)
		Me.Controls.Add(Me.cmdViewEach)
		Me.Controls.Add(Me.cmdRunAll)
		Me.Controls.Add(Me.cmdCancel)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmDlgFtgLoopInfo"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "View Stress Cases"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class

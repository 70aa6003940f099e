<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBatch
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
	Public WithEvents cmdExecute As System.Windows.Forms.Button
	Public WithEvents lblBatchFile As System.Windows.Forms.Label
	Public WithEvents lblBatchType As System.Windows.Forms.Label
	Public WithEvents cboBatchType As System.Windows.Forms.ComboBox
	Public WithEvents cmdBatchBrowse As System.Windows.Forms.Button
	Public WithEvents txtBatchFile As System.Windows.Forms.TextBox
	Public WithEvents fraTestType As System.Windows.Forms.GroupBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBatch))
		Me.cmdExecute = New System.Windows.Forms.Button
		Me.lblBatchFile = New System.Windows.Forms.Label
		Me.lblBatchType = New System.Windows.Forms.Label
		Me.cboBatchType = New System.Windows.Forms.ComboBox
		Me.cmdBatchBrowse = New System.Windows.Forms.Button
		Me.txtBatchFile = New System.Windows.Forms.TextBox
		Me.fraTestType = New System.Windows.Forms.GroupBox
		Me.chkIncludeResultsFiles = New System.Windows.Forms.CheckBox
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.fraTestType.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdExecute
		'
		Me.cmdExecute.BackColor = System.Drawing.SystemColors.Control
		Me.cmdExecute.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExecute.Enabled = False
		Me.cmdExecute.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExecute.Location = New System.Drawing.Point(36, 193)
		Me.cmdExecute.Name = "cmdExecute"
		Me.cmdExecute.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExecute.Size = New System.Drawing.Size(129, 25)
		Me.cmdExecute.TabIndex = 3
		Me.cmdExecute.Text = "&Run Batch"
		Me.cmdExecute.UseVisualStyleBackColor = False
		'
		'lblBatchFile
		'
		Me.lblBatchFile.BackColor = System.Drawing.SystemColors.Control
		Me.lblBatchFile.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblBatchFile.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblBatchFile.Location = New System.Drawing.Point(8, 88)
		Me.lblBatchFile.Name = "lblBatchFile"
		Me.lblBatchFile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblBatchFile.Size = New System.Drawing.Size(121, 17)
		Me.lblBatchFile.TabIndex = 6
		Me.lblBatchFile.Text = "Batch Input File (*.csv)"
		'
		'lblBatchType
		'
		Me.lblBatchType.BackColor = System.Drawing.SystemColors.Control
		Me.lblBatchType.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblBatchType.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblBatchType.Location = New System.Drawing.Point(8, 24)
		Me.lblBatchType.Name = "lblBatchType"
		Me.lblBatchType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblBatchType.Size = New System.Drawing.Size(153, 17)
		Me.lblBatchType.TabIndex = 7
		Me.lblBatchType.Text = "Analysis Selection"
		'
		'cboBatchType
		'
		Me.cboBatchType.BackColor = System.Drawing.SystemColors.Window
		Me.cboBatchType.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboBatchType.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboBatchType.Items.AddRange(New Object() {"Fatigue Analysis", "Failure Assessment", "Fatigue Analysis and Failure Assessment", "BS 7910 Critical Flaw Size Analysis", "NG18 Critical Depth Analysis / Modified Ln-Secant", "S-N Damage Analysis", "Load Characterization"})
		Me.cboBatchType.Location = New System.Drawing.Point(16, 48)
		Me.cboBatchType.Name = "cboBatchType"
		Me.cboBatchType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboBatchType.Size = New System.Drawing.Size(241, 21)
		Me.cboBatchType.TabIndex = 3
		'
		'cmdBatchBrowse
		'
		Me.cmdBatchBrowse.BackColor = System.Drawing.SystemColors.Control
		Me.cmdBatchBrowse.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdBatchBrowse.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdBatchBrowse.Location = New System.Drawing.Point(168, 80)
		Me.cmdBatchBrowse.Name = "cmdBatchBrowse"
		Me.cmdBatchBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdBatchBrowse.Size = New System.Drawing.Size(81, 25)
		Me.cmdBatchBrowse.TabIndex = 4
		Me.cmdBatchBrowse.Text = "Browse..."
		Me.cmdBatchBrowse.UseVisualStyleBackColor = False
		'
		'txtBatchFile
		'
		Me.txtBatchFile.AcceptsReturn = True
		Me.txtBatchFile.BackColor = System.Drawing.SystemColors.Control
		Me.txtBatchFile.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtBatchFile.Enabled = False
		Me.txtBatchFile.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtBatchFile.Location = New System.Drawing.Point(16, 112)
		Me.txtBatchFile.MaxLength = 0
		Me.txtBatchFile.Name = "txtBatchFile"
		Me.txtBatchFile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtBatchFile.Size = New System.Drawing.Size(241, 20)
		Me.txtBatchFile.TabIndex = 5
		'
		'fraTestType
		'
		Me.fraTestType.BackColor = System.Drawing.SystemColors.Control
		Me.fraTestType.Controls.Add(Me.chkIncludeResultsFiles)
		Me.fraTestType.Controls.Add(Me.txtBatchFile)
		Me.fraTestType.Controls.Add(Me.cmdBatchBrowse)
		Me.fraTestType.Controls.Add(Me.cboBatchType)
		Me.fraTestType.Controls.Add(Me.lblBatchType)
		Me.fraTestType.Controls.Add(Me.lblBatchFile)
		Me.fraTestType.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraTestType.Location = New System.Drawing.Point(12, 12)
		Me.fraTestType.Name = "fraTestType"
		Me.fraTestType.Padding = New System.Windows.Forms.Padding(0)
		Me.fraTestType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraTestType.Size = New System.Drawing.Size(273, 175)
		Me.fraTestType.TabIndex = 5
		Me.fraTestType.TabStop = False
		Me.fraTestType.Text = "Batch Analysis"
		'
		'chkIncludeResultsFiles
		'
		Me.chkIncludeResultsFiles.AutoSize = True
		Me.chkIncludeResultsFiles.Checked = True
		Me.chkIncludeResultsFiles.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkIncludeResultsFiles.Location = New System.Drawing.Point(18, 146)
		Me.chkIncludeResultsFiles.Name = "chkIncludeResultsFiles"
		Me.chkIncludeResultsFiles.Size = New System.Drawing.Size(123, 17)
		Me.chkIncludeResultsFiles.TabIndex = 8
		Me.chkIncludeResultsFiles.Text = "Include Results Files"
		Me.chkIncludeResultsFiles.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.chkIncludeResultsFiles.UseVisualStyleBackColor = True
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(180, 193)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(81, 25)
		Me.cmdCancel.TabIndex = 4
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'frmBatch
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(303, 233)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.fraTestType)
		Me.Controls.Add(Me.cmdExecute)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmBatch"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Batching Function"
		Me.fraTestType.ResumeLayout(False)
		Me.fraTestType.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
    Friend WithEvents chkIncludeResultsFiles As System.Windows.Forms.CheckBox
#End Region 
End Class

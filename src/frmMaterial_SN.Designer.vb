<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaterial_SN
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMaterial_SN))
        Me.lblSelection = New System.Windows.Forms.Label
        Me.cboMethod = New System.Windows.Forms.ComboBox
        Me.lblBS7608 = New System.Windows.Forms.Label
        Me.lblYS = New System.Windows.Forms.Label
        Me.txtYS = New System.Windows.Forms.TextBox
        Me.lblYSUnits = New System.Windows.Forms.Label
        Me.lblEffLmtUnits = New System.Windows.Forms.Label
        Me.txtEffLmt = New System.Windows.Forms.TextBox
        Me.lblEffLmt = New System.Windows.Forms.Label
        Me.fraCurveForm = New System.Windows.Forms.GroupBox
        Me.optBiLinear = New System.Windows.Forms.RadioButton
        Me.optLinear = New System.Windows.Forms.RadioButton
        Me.fraLocation = New System.Windows.Forms.GroupBox
        Me.optMetalWeld = New System.Windows.Forms.RadioButton
        Me.optMetalBase = New System.Windows.Forms.RadioButton
        Me.grdSNMtls = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.cmdAddNew = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.fraCurveForm.SuspendLayout()
        Me.fraLocation.SuspendLayout()
        CType(Me.grdSNMtls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSelection
        '
        Me.lblSelection.AutoSize = True
        Me.lblSelection.Location = New System.Drawing.Point(16, 14)
        Me.lblSelection.Name = "lblSelection"
        Me.lblSelection.Size = New System.Drawing.Size(105, 13)
        Me.lblSelection.TabIndex = 0
        Me.lblSelection.Text = "Standards Selection:"
        '
        'cboMethod
        '
        Me.cboMethod.FormattingEnabled = True
        Me.cboMethod.Items.AddRange(New Object() {"BS 7608", "DNV", "API 579", "DNV RP C203", "User Defined"})
        Me.cboMethod.Location = New System.Drawing.Point(131, 12)
        Me.cboMethod.Name = "cboMethod"
        Me.cboMethod.Size = New System.Drawing.Size(111, 21)
        Me.cboMethod.TabIndex = 1
        '
        'lblBS7608
        '
        Me.lblBS7608.AutoSize = True
        Me.lblBS7608.Location = New System.Drawing.Point(259, 9)
        Me.lblBS7608.Name = "lblBS7608"
        Me.lblBS7608.Size = New System.Drawing.Size(268, 13)
        Me.lblBS7608.TabIndex = 2
        Me.lblBS7608.Text = "Note: The API RP 579 constants are for MEAN  curves"
        '
        'lblYS
        '
        Me.lblYS.AutoSize = True
        Me.lblYS.Location = New System.Drawing.Point(16, 45)
        Me.lblYS.Name = "lblYS"
        Me.lblYS.Size = New System.Drawing.Size(76, 13)
        Me.lblYS.TabIndex = 3
        Me.lblYS.Text = "Yield Strength:"
        '
        'txtYS
        '
        Me.txtYS.Location = New System.Drawing.Point(131, 41)
        Me.txtYS.Name = "txtYS"
        Me.txtYS.Size = New System.Drawing.Size(72, 20)
        Me.txtYS.TabIndex = 4
        '
        'lblYSUnits
        '
        Me.lblYSUnits.AutoSize = True
        Me.lblYSUnits.Location = New System.Drawing.Point(213, 45)
        Me.lblYSUnits.Name = "lblYSUnits"
        Me.lblYSUnits.Size = New System.Drawing.Size(29, 13)
        Me.lblYSUnits.TabIndex = 5
        Me.lblYSUnits.Text = "MPa"
        '
        'lblEffLmtUnits
        '
        Me.lblEffLmtUnits.AutoSize = True
        Me.lblEffLmtUnits.Location = New System.Drawing.Point(213, 68)
        Me.lblEffLmtUnits.Name = "lblEffLmtUnits"
        Me.lblEffLmtUnits.Size = New System.Drawing.Size(23, 13)
        Me.lblEffLmtUnits.TabIndex = 8
        Me.lblEffLmtUnits.Text = "mm"
        '
        'txtEffLmt
        '
        Me.txtEffLmt.Location = New System.Drawing.Point(131, 64)
        Me.txtEffLmt.Name = "txtEffLmt"
        Me.txtEffLmt.Size = New System.Drawing.Size(72, 20)
        Me.txtEffLmt.TabIndex = 7
        '
        'lblEffLmt
        '
        Me.lblEffLmt.AutoSize = True
        Me.lblEffLmt.Location = New System.Drawing.Point(16, 68)
        Me.lblEffLmt.Name = "lblEffLmt"
        Me.lblEffLmt.Size = New System.Drawing.Size(114, 13)
        Me.lblEffLmt.TabIndex = 6
        Me.lblEffLmt.Text = "Thickness Effect Limit:"
        '
        'fraCurveForm
        '
        Me.fraCurveForm.Controls.Add(Me.optBiLinear)
        Me.fraCurveForm.Controls.Add(Me.optLinear)
        Me.fraCurveForm.Location = New System.Drawing.Point(262, 41)
        Me.fraCurveForm.Name = "fraCurveForm"
        Me.fraCurveForm.Size = New System.Drawing.Size(163, 43)
        Me.fraCurveForm.TabIndex = 9
        Me.fraCurveForm.TabStop = False
        Me.fraCurveForm.Text = "S-N Curve"
        '
        'optBiLinear
        '
        Me.optBiLinear.AutoSize = True
        Me.optBiLinear.Location = New System.Drawing.Point(86, 18)
        Me.optBiLinear.Name = "optBiLinear"
        Me.optBiLinear.Size = New System.Drawing.Size(66, 17)
        Me.optBiLinear.TabIndex = 1
        Me.optBiLinear.TabStop = True
        Me.optBiLinear.Text = "Bi-Linear"
        Me.optBiLinear.UseVisualStyleBackColor = True
        '
        'optLinear
        '
        Me.optLinear.AutoSize = True
        Me.optLinear.Location = New System.Drawing.Point(15, 18)
        Me.optLinear.Name = "optLinear"
        Me.optLinear.Size = New System.Drawing.Size(54, 17)
        Me.optLinear.TabIndex = 0
        Me.optLinear.TabStop = True
        Me.optLinear.Text = "Linear"
        Me.optLinear.UseVisualStyleBackColor = True
        '
        'fraLocation
        '
        Me.fraLocation.Controls.Add(Me.optMetalWeld)
        Me.fraLocation.Controls.Add(Me.optMetalBase)
        Me.fraLocation.Location = New System.Drawing.Point(453, 45)
        Me.fraLocation.Name = "fraLocation"
        Me.fraLocation.Size = New System.Drawing.Size(212, 39)
        Me.fraLocation.TabIndex = 10
        Me.fraLocation.TabStop = False
        Me.fraLocation.Text = "Location"
        '
        'optMetalWeld
        '
        Me.optMetalWeld.AutoSize = True
        Me.optMetalWeld.Location = New System.Drawing.Point(115, 14)
        Me.optMetalWeld.Name = "optMetalWeld"
        Me.optMetalWeld.Size = New System.Drawing.Size(79, 17)
        Me.optMetalWeld.TabIndex = 1
        Me.optMetalWeld.TabStop = True
        Me.optMetalWeld.Text = "Weld Metal"
        Me.optMetalWeld.UseVisualStyleBackColor = True
        '
        'optMetalBase
        '
        Me.optMetalBase.AutoSize = True
        Me.optMetalBase.Location = New System.Drawing.Point(20, 14)
        Me.optMetalBase.Name = "optMetalBase"
        Me.optMetalBase.Size = New System.Drawing.Size(78, 17)
        Me.optMetalBase.TabIndex = 0
        Me.optMetalBase.TabStop = True
        Me.optMetalBase.Text = "Base Metal"
        Me.optMetalBase.UseVisualStyleBackColor = True
        '
        'grdSNMtls
        '
        Me.grdSNMtls.ColumnInfo = "10,0,0,0,0,85,Columns:"
        Me.grdSNMtls.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.grdSNMtls.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.grdSNMtls.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.grdSNMtls.Location = New System.Drawing.Point(21, 100)
        Me.grdSNMtls.Name = "grdSNMtls"
        Me.grdSNMtls.Rows.DefaultSize = 17
        Me.grdSNMtls.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.grdSNMtls.Size = New System.Drawing.Size(728, 157)
        Me.grdSNMtls.TabIndex = 11
        '
        'cmdAddNew
        '
        Me.cmdAddNew.Location = New System.Drawing.Point(20, 263)
        Me.cmdAddNew.Name = "cmdAddNew"
        Me.cmdAddNew.Size = New System.Drawing.Size(140, 27)
        Me.cmdAddNew.TabIndex = 12
        Me.cmdAddNew.Text = "&Add Curve"
        Me.cmdAddNew.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(175, 263)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(140, 27)
        Me.cmdDelete.TabIndex = 13
        Me.cmdDelete.Text = "&Delete Curve"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(480, 263)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(71, 27)
        Me.cmdOK.TabIndex = 14
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(568, 263)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(71, 27)
        Me.cmdCancel.TabIndex = 15
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(656, 263)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(71, 27)
        Me.cmdHelp.TabIndex = 16
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'frmMaterial_SN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(761, 302)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdAddNew)
        Me.Controls.Add(Me.grdSNMtls)
        Me.Controls.Add(Me.fraLocation)
        Me.Controls.Add(Me.fraCurveForm)
        Me.Controls.Add(Me.lblEffLmtUnits)
        Me.Controls.Add(Me.txtEffLmt)
        Me.Controls.Add(Me.lblEffLmt)
        Me.Controls.Add(Me.lblYSUnits)
        Me.Controls.Add(Me.txtYS)
        Me.Controls.Add(Me.lblYS)
        Me.Controls.Add(Me.lblBS7608)
        Me.Controls.Add(Me.cboMethod)
        Me.Controls.Add(Me.lblSelection)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMaterial_SN"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "S-N Curve Constants Table"
        Me.fraCurveForm.ResumeLayout(False)
        Me.fraCurveForm.PerformLayout()
        Me.fraLocation.ResumeLayout(False)
        Me.fraLocation.PerformLayout()
        CType(Me.grdSNMtls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSelection As System.Windows.Forms.Label
    Friend WithEvents cboMethod As System.Windows.Forms.ComboBox
    Friend WithEvents lblBS7608 As System.Windows.Forms.Label
    Friend WithEvents lblYS As System.Windows.Forms.Label
    Friend WithEvents txtYS As System.Windows.Forms.TextBox
    Friend WithEvents lblYSUnits As System.Windows.Forms.Label
    Friend WithEvents lblEffLmtUnits As System.Windows.Forms.Label
    Friend WithEvents txtEffLmt As System.Windows.Forms.TextBox
    Friend WithEvents lblEffLmt As System.Windows.Forms.Label
    Friend WithEvents fraCurveForm As System.Windows.Forms.GroupBox
    Friend WithEvents optBiLinear As System.Windows.Forms.RadioButton
    Friend WithEvents optLinear As System.Windows.Forms.RadioButton
    Friend WithEvents fraLocation As System.Windows.Forms.GroupBox
    Friend WithEvents optMetalWeld As System.Windows.Forms.RadioButton
    Friend WithEvents optMetalBase As System.Windows.Forms.RadioButton
    Friend WithEvents grdSNMtls As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cmdAddNew As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaterials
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMaterials))
        Me.optLinear = New System.Windows.Forms.RadioButton
        Me.optBiLinear = New System.Windows.Forms.RadioButton
        Me.grdMtls = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.cmdAddNew = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdHelp = New System.Windows.Forms.Button
        CType(Me.grdMtls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'optLinear
        '
        Me.optLinear.AutoSize = True
        Me.optLinear.Location = New System.Drawing.Point(20, 16)
        Me.optLinear.Name = "optLinear"
        Me.optLinear.Size = New System.Drawing.Size(54, 17)
        Me.optLinear.TabIndex = 0
        Me.optLinear.TabStop = True
        Me.optLinear.Text = "Linear"
        Me.optLinear.UseVisualStyleBackColor = True
        '
        'optBiLinear
        '
        Me.optBiLinear.AutoSize = True
        Me.optBiLinear.Location = New System.Drawing.Point(405, 16)
        Me.optBiLinear.Name = "optBiLinear"
        Me.optBiLinear.Size = New System.Drawing.Size(66, 17)
        Me.optBiLinear.TabIndex = 1
        Me.optBiLinear.TabStop = True
        Me.optBiLinear.Text = "Bi-Linear"
        Me.optBiLinear.UseVisualStyleBackColor = True
        '
        'grdMtls
        '
        Me.grdMtls.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.grdMtls.ColumnInfo = "10,0,0,0,0,85,Columns:"
        Me.grdMtls.Location = New System.Drawing.Point(20, 39)
        Me.grdMtls.Name = "grdMtls"
        Me.grdMtls.Rows.DefaultSize = 17
        Me.grdMtls.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.grdMtls.Size = New System.Drawing.Size(451, 135)
        Me.grdMtls.TabIndex = 2
        '
        'cmdAddNew
        '
        Me.cmdAddNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAddNew.Location = New System.Drawing.Point(20, 190)
        Me.cmdAddNew.Name = "cmdAddNew"
        Me.cmdAddNew.Size = New System.Drawing.Size(111, 24)
        Me.cmdAddNew.TabIndex = 3
        Me.cmdAddNew.Text = "&Add Material"
        Me.cmdAddNew.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.Location = New System.Drawing.Point(134, 190)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(111, 24)
        Me.cmdDelete.TabIndex = 4
        Me.cmdDelete.Text = "&Delete Material"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(261, 190)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(66, 24)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(333, 190)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(66, 24)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Location = New System.Drawing.Point(405, 190)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(66, 24)
        Me.cmdHelp.TabIndex = 7
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'frmMaterials
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(489, 232)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdAddNew)
        Me.Controls.Add(Me.grdMtls)
        Me.Controls.Add(Me.optBiLinear)
        Me.Controls.Add(Me.optLinear)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMaterials"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Material Properties Table"
        CType(Me.grdMtls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents optLinear As System.Windows.Forms.RadioButton
    Friend WithEvents optBiLinear As System.Windows.Forms.RadioButton
    Friend WithEvents grdMtls As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cmdAddNew As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
End Class

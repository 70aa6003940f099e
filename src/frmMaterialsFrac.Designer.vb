<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaterialsFrac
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMaterialsFrac))
        Me.grdMtls = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.cmdStrainData = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdAddNew = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.lblInfoCVN = New System.Windows.Forms.Label
        CType(Me.grdMtls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdMtls
        '
        Me.grdMtls.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.grdMtls.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.grdMtls.ColumnInfo = "10,0,0,0,0,85,Columns:"
        Me.grdMtls.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Heavy
        Me.grdMtls.Location = New System.Drawing.Point(11, 12)
        Me.grdMtls.Name = "grdMtls"
        Me.grdMtls.Rows.DefaultSize = 17
        Me.grdMtls.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.grdMtls.Size = New System.Drawing.Size(557, 135)
        Me.grdMtls.StyleInfo = resources.GetString("grdMtls.StyleInfo")
        Me.grdMtls.TabIndex = 10
        '
        'cmdStrainData
        '
        Me.cmdStrainData.BackColor = System.Drawing.SystemColors.Control
        Me.cmdStrainData.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStrainData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStrainData.Location = New System.Drawing.Point(194, 197)
        Me.cmdStrainData.Name = "cmdStrainData"
        Me.cmdStrainData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStrainData.Size = New System.Drawing.Size(129, 25)
        Me.cmdStrainData.TabIndex = 17
        Me.cmdStrainData.Text = "&Read Stress-Strain Data"
        Me.cmdStrainData.UseVisualStyleBackColor = False
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDelete.Location = New System.Drawing.Point(106, 197)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(81, 25)
        Me.cmdDelete.TabIndex = 12
        Me.cmdDelete.Text = "&Delete Line"
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        'cmdAddNew
        '
        Me.cmdAddNew.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAddNew.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddNew.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddNew.Location = New System.Drawing.Point(11, 197)
        Me.cmdAddNew.Name = "cmdAddNew"
        Me.cmdAddNew.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddNew.Size = New System.Drawing.Size(89, 25)
        Me.cmdAddNew.TabIndex = 11
        Me.cmdAddNew.Text = "&Add New Line"
        Me.cmdAddNew.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(332, 197)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(73, 25)
        Me.cmdOK.TabIndex = 13
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(413, 197)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 14
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Location = New System.Drawing.Point(495, 197)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(73, 25)
        Me.cmdHelp.TabIndex = 15
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'lblInfoCVN
        '
        Me.lblInfoCVN.BackColor = System.Drawing.SystemColors.Control
        Me.lblInfoCVN.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInfoCVN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInfoCVN.Location = New System.Drawing.Point(15, 165)
        Me.lblInfoCVN.Name = "lblInfoCVN"
        Me.lblInfoCVN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInfoCVN.Size = New System.Drawing.Size(538, 29)
        Me.lblInfoCVN.TabIndex = 16
        Me.lblInfoCVN.Text = "*CVN and CVN Area are used for NG18 formulation, CTOD is used for all o" & _
            "ther formulations."
        '
        'frmMaterialsFrac
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(581, 239)
        Me.Controls.Add(Me.cmdStrainData)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdAddNew)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.lblInfoCVN)
        Me.Controls.Add(Me.grdMtls)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMaterialsFrac"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Material Properties Table"
        CType(Me.grdMtls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdMtls As C1.Win.C1FlexGrid.C1FlexGrid
    Public WithEvents cmdStrainData As System.Windows.Forms.Button
    Public WithEvents cmdDelete As System.Windows.Forms.Button
    Public WithEvents cmdAddNew As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Public WithEvents lblInfoCVN As System.Windows.Forms.Label
End Class

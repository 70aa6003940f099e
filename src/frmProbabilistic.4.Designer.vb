Partial Class frmProbabilistic
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProbabilistic))
        cmdReadResFile.UseVisualStyleBackColor = True
        '
        'lblNumSims
        '
        lblNumSims.AutoSize = True
        lblNumSims.Location = New System.Drawing.Point(21, 31)
        lblNumSims.Name = "lblNumSims"
        lblNumSims.Size = New System.Drawing.Size(77, 13)
        lblNumSims.TabIndex = 0
        lblNumSims.Text = "Num Sims Run"
        '
        'lblResCOV
        '
        lblResCOV.Location = New System.Drawing.Point(21, 54)
        lblResCOV.Name = "lblResCOV"
        lblResCOV.Size = New System.Drawing.Size(109, 27)
        lblResCOV.TabIndex = 2
        lblResCOV.Text = "COV @ Design Life (200 years)"
        '
        'fraChartRads
        '
        fraChartRads.Anchor = System.Windows.Forms.AnchorStyles.Left
        fraChartRads.Controls.Add(Me.radProbOccur)
        fraChartRads.Controls.Add(Me.radChartLen)
        fraChartRads.Controls.Add(Me.radChartDepth)
        fraChartRads.Controls.Add(Me.radChartTime)
        fraChartRads.Location = New System.Drawing.Point(22, 225)
        fraChartRads.Name = "fraChartRads"
        fraChartRads.Size = New System.Drawing.Size(206, 80)
        fraChartRads.TabIndex = 8
        fraChartRads.TabStop = False
        fraChartRads.Text = "Chart Results:"
        fraChartRads.UseCompatibleTextRendering = True
        '
        'radProbOccur
        '
        Me.radProbOccur.AutoSize = True
        Me.radProbOccur.Location = New System.Drawing.Point(17, 49)
        Me.radProbOccur.Name = "radProbOccur"
        Me.radProbOccur.Size = New System.Drawing.Size(97, 17)
        Me.radProbOccur.TabIndex = 1
        Me.radProbOccur.TabStop = True
        Me.radProbOccur.Text = "Life Distribution"
        Me.radProbOccur.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radProbOccur.UseVisualStyleBackColor = True
        Me.radProbOccur.Visible = False
        '
        'radChartLen
        '
        Me.radChartLen.AutoSize = True
        Me.radChartLen.Location = New System.Drawing.Point(15, 136)
        Me.radChartLen.Name = "radChartLen"
        Me.radChartLen.Size = New System.Drawing.Size(126, 17)
        Me.radChartLen.TabIndex = 3
        Me.radChartLen.TabStop = True
        Me.radChartLen.Text = "Probability vs. Length"
        Me.radChartLen.UseVisualStyleBackColor = True
        Me.radChartLen.Visible = False
        '
        'radChartDepth
        '
        Me.radChartDepth.AutoSize = True
        Me.radChartDepth.Location = New System.Drawing.Point(15, 113)
        Me.radChartDepth.Name = "radChartDepth"
        Me.radChartDepth.Size = New System.Drawing.Size(122, 17)
        Me.radChartDepth.TabIndex = 2
        Me.radChartDepth.TabStop = True
        Me.radChartDepth.Text = "Probability vs. Depth"
        Me.radChartDepth.UseVisualStyleBackColor = True
        Me.radChartDepth.Visible = False
        '
        'radChartTime
        '
        Me.radChartTime.AutoSize = True
        Me.radChartTime.Location = New System.Drawing.Point(17, 26)
        Me.radChartTime.Name = "radChartTime"
        Me.radChartTime.Size = New System.Drawing.Size(162, 17)
        Me.radChartTime.TabIndex = 0
        Me.radChartTime.TabStop = True
        Me.radChartTime.Text = "Probability of Failure vs. Time"
        Me.radChartTime.UseVisualStyleBackColor = True
        '
        'txtNumSimsRun
        '
        Me.txtNumSimsRun.Location = New System.Drawing.Point(170, 27)
        Me.txtNumSimsRun.Name = "txtNumSimsRun"
        Me.txtNumSimsRun.Size = New System.Drawing.Size(58, 20)
        Me.txtNumSimsRun.TabIndex = 1
        '
        'lbl95ConInt
        '
        Me.lbl95ConInt.Location = New System.Drawing.Point(21, 135)
        Me.lbl95ConInt.Name = "lbl95ConInt"
        Me.lbl95ConInt.Size = New System.Drawing.Size(141, 56)
        Me.lbl95ConInt.TabIndex = 6
        Me.lbl95ConInt.Text = "Upper Bound Probability of Failure @ Design Life (200 years) (95% Confidence Inter" & _
            "val):"
        '
        'txtResCOV
        '
        Me.txtResCOV.Location = New System.Drawing.Point(170, 57)
        Me.txtResCOV.Name = "txtResCOV"
        Me.txtResCOV.Size = New System.Drawing.Size(58, 20)
        Me.txtResCOV.TabIndex = 3
        '
        'txt95ConInt
        '
        Me.txt95ConInt.Location = New System.Drawing.Point(170, 153)
        Me.txt95ConInt.Name = "txt95ConInt"
        Me.txt95ConInt.Size = New System.Drawing.Size(58, 20)
        Me.txt95ConInt.TabIndex = 7
        '
        'lblProbOfFail
        '
        Me.lblProbOfFail.Location = New System.Drawing.Point(21, 91)
        Me.lblProbOfFail.Name = "lblProbOfFail"
        Me.lblProbOfFail.Size = New System.Drawing.Size(142, 34)
        Me.lblProbOfFail.TabIndex = 4
        Me.lblProbOfFail.Text = "Probability of Failure (%) @ Design Life (200 years):"
        '
        'txtProbOfFail
        '
        Me.txtProbOfFail.Location = New System.Drawing.Point(170, 98)
        Me.txtProbOfFail.Name = "txtProbOfFail"
        Me.txtProbOfFail.Size = New System.Drawing.Size(58, 20)
        Me.txtProbOfFail.TabIndex = 5
        '
        'chrtProbFinal
        '
        Me.chrtProbFinal.BackColor = System.Drawing.Color.White
        Me.chrtProbFinal.Location = New System.Drawing.Point(247, 31)
        Me.chrtProbFinal.Name = "chrtProbFinal"
        Me.chrtProbFinal.PropBag = resources.GetString("chrtProbFinal.PropBag")
        Me.chrtProbFinal.Size = New System.Drawing.Size(608, 494)
        Me.chrtProbFinal.TabIndex = 10
        '
        'cmdHelp
        '
        cmdHelp.AccessibleName = "cmdHelp"
        cmdHelp.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        cmdHelp.BackColor = System.Drawing.SystemColors.Control
        cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        cmdHelp.Location = New System.Drawing.Point(16, 590)
        cmdHelp.Name = "cmdHelp"
        cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmdHelp.Size = New System.Drawing.Size(131, 30)
        cmdHelp.TabIndex = 1
        cmdHelp.Text = "&Help"
        cmdHelp.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        cmdExit.AccessibleName = "cmdExit"
        cmdExit.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        cmdExit.Location = New System.Drawing.Point(770, 590)
        cmdExit.Name = "cmdExit"
        cmdExit.Size = New System.Drawing.Size(131, 30)
        cmdExit.TabIndex = 4
        cmdExit.Text = "E&xit"
        cmdExit.UseVisualStyleBackColor = True
        '
        'cmdSaveProbInputs
        '
        cmdSaveProbInputs.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        cmdSaveProbInputs.Location = New System.Drawing.Point(202, 590)
        cmdSaveProbInputs.Name = "cmdSaveProbInputs"
        cmdSaveProbInputs.Size = New System.Drawing.Size(131, 30)
        cmdSaveProbInputs.TabIndex = 2
        cmdSaveProbInputs.Text = "Save Inputs"
        cmdSaveProbInputs.UseVisualStyleBackColor = True
        '
        'cmdReadProbInputs
        '
        cmdReadProbInputs.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        cmdReadProbInputs.Location = New System.Drawing.Point(597, 590)
        cmdReadProbInputs.Name = "cmdReadProbInputs"
        cmdReadProbInputs.Size = New System.Drawing.Size(131, 30)
        cmdReadProbInputs.TabIndex = 3
        cmdReadProbInputs.Text = "Read Inputs"
        cmdReadProbInputs.UseVisualStyleBackColor = True
        '
        'frmProbabilistic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(917, 632)
        Me.Controls.Add(cmdReadProbInputs)
        Me.Controls.Add(cmdSaveProbInputs)
        Me.Controls.Add(cmdHelp)
        Me.Controls.Add(tabProbability)
        Me.Controls.Add(cmdExit)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmProbabilistic"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Probabilistic FlawCheck "
        tabProbability.ResumeLayout(False)
        Me.tabProblemDef.ResumeLayout(False)
        Me.tabProblemDef.PerformLayout()
        CType(Me.picFlaw, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraAnalysisType.ResumeLayout(False)
        Me.fraAnalysisType.PerformLayout()
        Me.fraPltPipeGeo.ResumeLayout(False)
        Me.fraPltPipeGeo.PerformLayout()
        Me.fraFlawDef.ResumeLayout(False)
        Me.tabGeometry.ResumeLayout(False)
        Me.fraWeldW.ResumeLayout(False)
        Me.fraWeldW.PerformLayout()
        Me.fraParam_WeldW.ResumeLayout(False)
        Me.fraParam_WeldW.PerformLayout()
        Me.fraSCFs.ResumeLayout(False)
        Me.fraKM.ResumeLayout(False)
        Me.fraKM.PerformLayout()
        Me.fraParam_km.ResumeLayout(False)
        Me.fraParam_km.PerformLayout()
        Me.fraKTM.ResumeLayout(False)
        Me.fraKTM.PerformLayout()
        Me.fraParam_ktb.ResumeLayout(False)
        Me.fraParam_ktb.PerformLayout()
        Me.fraParam_ktm.ResumeLayout(False)
        Me.fraParam_ktm.PerformLayout()
        Me.fraEmbed.ResumeLayout(False)
        Me.fraEmbed.PerformLayout()
        Me.fraParam_Embed.ResumeLayout(False)
        Me.fraParam_Embed.PerformLayout()
        Me.fraLength_c.ResumeLayout(False)
        Me.fraLength_c.PerformLayout()
        Me.fraParam_c.ResumeLayout(False)
        Me.fraParam_c.PerformLayout()
        Me.fraDepth_a.ResumeLayout(False)
        Me.fraDepth_a.PerformLayout()
        Me.fraParam_a.ResumeLayout(False)
        Me.fraParam_a.PerformLayout()
        Me.tabLoading.ResumeLayout(False)
        Me.fraMaxLds.ResumeLayout(False)
        Me.fraMaxLds.PerformLayout()
        Me.fraParamSecBend.ResumeLayout(False)
        Me.fraParamSecBend.PerformLayout()
        Me.fraParmPriBend.ResumeLayout(False)
        Me.fraParmPriBend.PerformLayout()
        Me.fraParamSecMem.ResumeLayout(False)
        Me.fraParamSecMem.PerformLayout()
        Me.fraParmPriMem.ResumeLayout(False)
        Me.fraParmPriMem.PerformLayout()
        Me.fraCycLds.ResumeLayout(False)
        Me.fraCycLds.PerformLayout()
        Me.fraTransferFunc.ResumeLayout(False)
        Me.fraTransferFunc.PerformLayout()
        Me.fraParam_Bending.ResumeLayout(False)
        Me.fraParam_Bending.PerformLayout()
        Me.fraParam_Membrane.ResumeLayout(False)
        Me.fraParam_Membrane.PerformLayout()
        Me.fraSpm.ResumeLayout(False)
        Me.fraSpm.PerformLayout()
        Me.tabMtlProperties.ResumeLayout(False)
        Me.fraPDMtl.ResumeLayout(False)
        Me.fraPDMtl.PerformLayout()
        Me.fraWeldMetal.ResumeLayout(False)
        Me.fraWeldMetal.PerformLayout()
        Me.fraCTODWM.ResumeLayout(False)
        Me.fraCTODWM.PerformLayout()
        Me.fraTypeCTODWM.ResumeLayout(False)
        Me.fraTypeCTODWM.PerformLayout()
        Me.fraUTSWM.ResumeLayout(False)
        Me.fraUTSWM.PerformLayout()
        Me.fraParam_UTSWM.ResumeLayout(False)
        Me.fraParam_UTSWM.PerformLayout()
        Me.fraYSWM.ResumeLayout(False)
        Me.fraYSWM.PerformLayout()
        Me.fraParam_YSWM.ResumeLayout(False)
        Me.fraParam_YSWM.PerformLayout()
        Me.fraBaseMetal.ResumeLayout(False)
        Me.fraBaseMetal.PerformLayout()
        Me.fraCTOD.ResumeLayout(False)
        Me.fraCTOD.PerformLayout()
        Me.fraTypeCTOD.ResumeLayout(False)
        Me.fraTypeCTOD.PerformLayout()
        Me.fraUTS.ResumeLayout(False)
        Me.fraUTS.PerformLayout()
        Me.fraParam_UTS.ResumeLayout(False)
        Me.fraParam_UTS.PerformLayout()
        Me.fraYS.ResumeLayout(False)
        Me.fraYS.PerformLayout()
        Me.fraParam_YS.ResumeLayout(False)
        Me.fraParam_YS.PerformLayout()
        Me.fraMtlFtg.ResumeLayout(False)
        Me.fraMtlFtg.PerformLayout()
        Me.fraType_Mtlm.ResumeLayout(False)
        Me.fraType_Mtlm.PerformLayout()
        Me.fraType_C.ResumeLayout(False)
        Me.fraType_C.PerformLayout()
        Me.tabTolerancesq.ResumeLayout(False)
        Me.tabTolerancesq.PerformLayout()
        Me.fraCrackGrowthLmts.ResumeLayout(False)
        Me.fraCrackGrowthLmts.PerformLayout()
        Me.tabRun.ResumeLayout(False)
        Me.tabRun.PerformLayout()
        Me.tabResults.ResumeLayout(False)
        Me.tabResults.PerformLayout()
        Me.fraChartRads.ResumeLayout(False)
        Me.fraChartRads.PerformLayout()
        CType(Me.chrtProbFinal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class

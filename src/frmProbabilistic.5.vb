' Keeps the probabilistic-analysis form and its data object mclsData in step across the geometry,
' loading, materials and tolerance tabs. Most event handlers write the control's new selection
' into a mclsData field and then call an Update routine, often UpdateTabs, so the form redraws
' from the stored state. The Deterministic/Probabilistic radio pairs also keep
' mclsData.iProbParamCnt as a running count of probabilistic parameters, so each switch has to
' change it exactly once. Loading a spectrum file first calls SelectSpmRoutine to choose a reader,
' then passes the file to clsFileIORead and copies its type back into mclsData.
Partial Public Class frmProbabilistic
    Inherits System.Windows.Forms.Form

#Region "Sub Routines frmProbabilistic cboXMLConvert"

#Region "Sub Routines/Functions for Material Tab"


    ''' <summary>
    ''' Each of the five material routines here passes one stored distribution type, with its mean
    ''' label, standard-deviation label and type combo, to the shared SetLblText helper. They differ
    ''' only in which field and controls they pass.
    ''' </summary>
    Private Sub UpdateMtlProbType_UTSWM()
        With mclsData
            SetLblText(.iTypeUTSWM, lblMean_UTSWM, lblStdDev_UTSWM, cboType_UTSWM)
        End With
    End Sub

    Private Sub UpdateMtlProbType_Mtlc()
        With mclsData
            SetLblText(.iTypeMtl_c, lblMean_Mtlc, lblStdDev_MtlC, cboType_MtlC)
        End With
    End Sub

    Private Sub UpdateMtlProbType_Mtlm()
        With mclsData
            SetLblText(.iTypeMtl_m, lblMean_Mtlm, lblStdDev_Mtlm, cboType_Mtlm)
        End With
    End Sub

    Private Sub UpdateMtlProbType_CTOD()
        With mclsData
            SetLblText(.iTypeCTOD, lblMean_CTOD, lblStdDev_CTOD, cboType_CTOD)
        End With
    End Sub

    Private Sub UpdateMtlProbType_CTODWM()
        With mclsData
            SetLblText(.iTypeCTODWM, lblMean_CTODWM, lblStdDev_CTODWM, cboType_CTODWM)
        End With
    End Sub

#End Region

#Region "Sub Routine/Functions for Tolerance Tab"

    ''' <summary>
    ''' Refreshes the tolerance tab in a fixed order: unit labels first, then text values, which may
    ''' clamp fCrackSzLmt, and then the enabled state.
    ''' </summary>
    Private Sub UpdateTolTab()
        UpdateTolTabUnits()
        UpdateTolFillTxts()
        UpdateToTabEnableFields()
    End Sub

    ''' <summary>
    ''' A fracture-only analysis has no crack growth, so the growth-limit frame, SIF threshold and
    ''' design-life controls are greyed out. Every other analysis type enables them.
    ''' </summary>
    Private Sub UpdateToTabEnableFields()
        Dim bEnable As Boolean
        If mclsData.iAnalysisType = eAnalysisType.Fracture Then
            bEnable = False
        Else
            bEnable = True
        End If
        fraCrackGrowthLmts.Enabled = bEnable
        lblSIFThresh.Enabled = bEnable
        txtSIFThresh.Enabled = bEnable
        lblUnitsSIFThresh.Enabled = bEnable
        lblDesignLife.Enabled = bEnable
        txtDesignLife.Enabled = bEnable
        lblUnitsDesignLife.Enabled = bEnable
    End Sub

    ''' <summary>
    ''' Picks the crack-size limit caption from the flaw type, then caps the stored limit before
    ''' showing it. Flaw type 4 is capped at 60. Section 1 with flaw type 2 is capped at 80.
    ''' Anything else is capped at 95.
    ''' </summary>
    Private Sub UpdateTolFillTxts()
        With mclsData
            If .iFlawType = eFlawType.Surface Then
                lblCrackSizeLmt.Text = "Depth to Thickness Limit:"
            ElseIf .iFlawType = eFlawType.Embedded Then
                lblCrackSizeLmt.Text = "Depth to Effective Thickness Limit:"
            Else
                lblCrackSizeLmt.Text = "Flaw Length to Plate Width Limit:"
            End If
            ' The cap is written back into mclsData, not only shown. For example, a stored limit
            ' of 90 becomes 60 for flaw type 4 and 80 for section 1 with flaw type 2, and stays 90
            ' otherwise. A limit of 97 with any other combination becomes 95.
            If .iFlawType = 4 And .fCrackSzLmt > 60 Then
                .fCrackSzLmt = 60
            ElseIf .iSectionType = 1 And .iFlawType = 2 And .fCrackSzLmt > 80 Then
                .fCrackSzLmt = 80
            ElseIf .fCrackSzLmt > 95 Then
                .fCrackSzLmt = 95
            End If
            ' Implicit conversion from the numeric field to the text box string.
            txtCrackSizeLmt.Text = .fCrackSzLmt
            txtEndTimeLmt.Text = .fEndTime.ToString
            txtSIFThresh.Text = .fSIFThresh.ToString
            txtConvergeTol.Text = .fConvergeTol.ToString
            txtTargetFailProb.Text = .fTargetFailProb.ToString
            txtDesignLife.Text = .fDesignLife.ToString
        End With
    End Sub

    ''' <summary>
    ''' Only the SIF threshold unit label depends on the unit system here.
    ''' </summary>
    Private Sub UpdateTolTabUnits()
        With mclsData
            If .iUnits = eUnitType.Metric Then
                lblUnitsSIFThresh.Text = "MPa-mm^0.5"
            Else
                lblUnitsSIFThresh.Text = "psi-in^0.5"
            End If
        End With
    End Sub

#End Region

#Region "Sub Routines for Geometric Tab"

    ''' <summary>
    ''' The unit combo index is stored as-is, unlike the section, flaw and location combos below,
    ''' which add one.
    ''' </summary>
    Private Sub cboUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboUnits.SelectedIndexChanged
        mclsData.iUnits = cboUnits.SelectedIndex
        UpdateTabs()
    End Sub

    ''' <summary>
    ''' Combo indices are zero-based and the stored codes are one-based, so index 0 becomes type 1.
    ''' An empty selection (-1) would store 0.
    ''' </summary>
    Private Sub cboSection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSection.SelectedIndexChanged
        mclsData.iSectionType = cboSection.SelectedIndex + 1
        UpdateTabs()
    End Sub

    ''' <summary>
    ''' The HAZ location option depends on the flaw type, so the location list is rebuilt before the
    ''' tabs redraw.
    ''' </summary>
    Private Sub cboFlawType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFlawType.SelectedIndexChanged
        mclsData.iFlawType = cboFlawType.SelectedIndex + 1
        AddRemoveHAZ()
        UpdateTabs()
    End Sub

    ''' <summary>
    ''' Adds or removes a third location entry, "Weld Toe/HAZ".
    ''' </summary>
    Private Sub AddRemoveHAZ()
        ' And binds tighter than Or, so this reads as (surface flaw And fatigue) Or any analysis
        ' type whose value is above Fatigue. The count checks stop the entry from being added
        ' twice or removed when absent.
        If mclsData.iFlawType = eFlawType.Surface And mclsData.iAnalysisType = eAnalysisType.Fatigue Or mclsData.iAnalysisType > eAnalysisType.Fatigue Then
            If cboLocation.Items.Count < 3 Then
                cboLocation.Items.Add("Weld Toe/HAZ")
            End If
        ElseIf cboLocation.Items.Count > 2 Then
            'remove Weld toe/haz
            cboLocation.Items.RemoveAt(2)
            ' Removing the item that was selected leaves SelectedIndex at -1. Resetting it to 0
            ' keeps a valid location, which raises cboLocation_SelectedIndexChanged and stores
            ' location 1.
            If cboLocation.SelectedIndex < 0 Then
                cboLocation.SelectedIndex = 0
            End If
        End If

    End Sub

    Private Sub cboOrient_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboOrient.SelectedIndexChanged
        mclsData.iFlawOrientation = cboOrient.SelectedIndex + 1
        UpdateTabs()
    End Sub

    Private Sub cboLocation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLocation.SelectedIndexChanged
        mclsData.iFlawLocation = cboLocation.SelectedIndex + 1
        UpdateTabs()
    End Sub

    ''' <summary>
    ''' One handler serves all three analysis radio buttons. It reads whichever one is now checked,
    ''' so it works the same whether it was raised for the button being checked or for the one being
    ''' cleared.
    ''' </summary>
    Private Sub radFat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radFtg.CheckedChanged, radFrac.CheckedChanged, radFtgFrac.CheckedChanged
        If radFtg.Checked = True Then
            mclsData.iAnalysisType = eAnalysisType.Fatigue
        ElseIf radFrac.Checked = True Then
            mclsData.iAnalysisType = eAnalysisType.Fracture
        ElseIf radFtgFrac.Checked = True Then
            mclsData.iAnalysisType = eAnalysisType.Fatigue_Fracture
        End If
        ' The HAZ option depends on the analysis type as well as the flaw type, so it is
        ' re-evaluated here before the redraw.
        AddRemoveHAZ()
        UpdateTabs()
    End Sub

    ''' <summary>
    ''' Both radio buttons raise this handler on a switch, one when it is cleared and one when it is
    ''' checked. The branch follows radDeter_a's current state, and iProbParamCnt moves only when
    ''' the sender's text matches that branch. This way one switch changes the count by exactly one.
    ''' The disabled-frame exit keeps the stored mode and count untouched while the frame is
    ''' inactive.
    ''' </summary>
    Private Sub radDeter_a_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDeter_a.CheckedChanged, radProb_a.CheckedChanged
        If fraDepth_a.Enabled = False Then Exit Sub
        If radDeter_a.Checked Then
            mclsData.iParamDepth_a = eDeter.Deterministic
            If sender.text = "Deterministic" Then
                mclsData.iProbParamCnt -= 1
            End If
            UpdateGeoDetermin_Depth_a()
        Else
            mclsData.iParamDepth_a = eDeter.Probabilistic
            If sender.text = "Probabilistic" Then
                mclsData.iProbParamCnt += 1
            End If
            UpdateGeoDetermin_Depth_a()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the depth handler: guarded by its frame, branch chosen by the deterministic
    ''' button, count changed only for the sender whose text matches the branch.
    ''' </summary>
    Private Sub radDeter_c_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDeter_c.CheckedChanged, radProb_c.CheckedChanged
        If fraLength_c.Enabled = False Then Exit Sub
        If radDeter_c.Checked Then
            mclsData.iParamLength_c = eDeter.Deterministic
            If sender.text = "Deterministic" Then
                mclsData.iProbParamCnt -= 1
            End If
            UpdateGeoDetermin_Length_c()
        Else
            mclsData.iParamLength_c = eDeter.Probabilistic
            If sender.text = "Probabilistic" Then
                mclsData.iProbParamCnt += 1
            End If
            UpdateGeoDetermin_Length_c()
        End If
    End Sub

    ''' <summary>
    ''' Same guarded, single-count toggle for the embedment parameter.
    ''' </summary>
    Private Sub radDeter_Embed_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDeter_Embed.CheckedChanged, radProb_Embed.CheckedChanged
        If fraEmbed.Enabled = False Then Exit Sub
        If radDeter_Embed.Checked Then
            mclsData.iParamEmbed_p = eDeter.Deterministic
            If sender.text = "Deterministic" Then
                mclsData.iProbParamCnt -= 1
            End If
            UpdateGeoDetermin_Embed_p()
        Else
            mclsData.iParamEmbed_p = eDeter.Probabilistic
            If sender.text = "Probabilistic" Then
                mclsData.iProbParamCnt += 1
            End If
            UpdateGeoDetermin_Embed_p()
        End If
    End Sub

    ''' <summary>
    ''' Same guarded, single-count toggle for the weld width parameter.
    ''' </summary>
    Private Sub radDeter_WeldW_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDeter_WeldW.CheckedChanged, radProb_WeldW.CheckedChanged
        If fraWeldW.Enabled = False Then Exit Sub
        If radDeter_WeldW.Checked Then
            mclsData.iParamWeldW_L = eDeter.Deterministic
            If sender.text = "Deterministic" Then
                mclsData.iProbParamCnt -= 1
            End If
            UpdateGeoDetermin_WeldW_L()
        Else
            mclsData.iParamWeldW_L = eDeter.Probabilistic
            If sender.text = "Probabilistic" Then
                mclsData.iProbParamCnt += 1
            End If
            UpdateGeoDetermin_WeldW_L()
        End If
    End Sub

    ''' <summary>
    ''' Same guarded, single-count toggle for the membrane SCF parameter.
    ''' </summary>
    Private Sub radDeter_ktm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDeter_ktm.CheckedChanged, radProb_ktm.CheckedChanged
        If fraKTM.Enabled = False Then Exit Sub
        If radDeter_ktm.Checked Then
            mclsData.iParamSCF_ktm = eDeter.Deterministic
            If sender.text = "Deterministic" Then
                mclsData.iProbParamCnt -= 1
            End If
            UpdateGeoDetermin_SCF_ktm()
        Else
            mclsData.iParamSCF_ktm = eDeter.Probabilistic
            If sender.text = "Probabilistic" Then
                mclsData.iProbParamCnt += 1
            End If
            UpdateGeoDetermin_SCF_ktm()
        End If
    End Sub

    ''' <summary>
    ''' Same toggle for the bending SCF parameter. Its guard tests fraKTM, the same frame as the
    ''' membrane SCF handler.
    ''' </summary>
    Private Sub radDeter_ktb_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDeter_ktb.CheckedChanged, radProb_ktb.CheckedChanged
        If fraKTM.Enabled = False Then Exit Sub
        If radDeter_ktb.Checked Then
            mclsData.iParamSCF_ktb = eDeter.Deterministic
            If sender.text = "Deterministic" Then
                mclsData.iProbParamCnt -= 1
            End If
            UpdateGeoDetermin_SCF_ktb()
        Else
            mclsData.iParamSCF_ktb = eDeter.Probabilistic
            If sender.text = "Probabilistic" Then
                mclsData.iProbParamCnt += 1
            End If
            UpdateGeoDetermin_SCF_ktb()
        End If
    End Sub

    ''' <summary>
    ''' Same guarded, single-count toggle for the km parameter, gated by fraKM.
    ''' </summary>
    Private Sub radDeter_km_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDeter_km.CheckedChanged, radProb_km.CheckedChanged
        If fraKM.Enabled = False Then Exit Sub
        If radDeter_km.Checked Then
            mclsData.iParamSCF_km = eDeter.Deterministic
            If sender.text = "Deterministic" Then
                mclsData.iProbParamCnt -= 1
            End If
            UpdateGeoDetermin_SCF_km()
        Else
            mclsData.iParamSCF_km = eDeter.Probabilistic
            If sender.text = "Probabilistic" Then
                mclsData.iProbParamCnt += 1
            End If
            UpdateGeoDetermin_SCF_km()
        End If
    End Sub

    ''' <summary>
    ''' Stores the chosen distribution index (zero-based, stored as-is) and refreshes the depth
    ''' labels. Writing the same index back does not change the selection.
    ''' </summary>
    Private Sub cboType_a_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType_a.SelectedIndexChanged
        mclsData.itypeDepth_a = cboType_a.SelectedIndex
        cboType_a.SelectedIndex = mclsData.itypeDepth_a
        UpdateGeoProbType_a()
    End Sub

    Private Sub cboType_c_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType_c.SelectedIndexChanged
        mclsData.itypeLength_c = cboType_c.SelectedIndex
        UpdateGeoProbType_c()
    End Sub

    Private Sub cboType_Embed_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType_Embed.SelectedIndexChanged
        mclsData.itypeEmbed_p = cboType_Embed.SelectedIndex
        UpdateGeoProbType_Embed()
    End Sub

    Private Sub cboType_WeldW_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType_WeldW.SelectedIndexChanged
        mclsData.itypeWeldW_L = cboType_WeldW.SelectedIndex
        UpdateGeoProbType_WeldW()
    End Sub

    ''' <summary>
    ''' The SCF type combos refresh through the Determin routines rather than ProbType routines.
    ''' </summary>
    Private Sub cboType_ktm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType_ktm.SelectedIndexChanged
        mclsData.itypeSCF_ktm = cboType_ktm.SelectedIndex
        UpdateGeoDetermin_SCF_ktm()
    End Sub

    Private Sub cboType_ktb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType_ktb.SelectedIndexChanged
        mclsData.itypeSCF_ktb = cboType_ktb.SelectedIndex
        UpdateGeoDetermin_SCF_ktb()
    End Sub

    Private Sub cboType_km_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType_km.SelectedIndexChanged
        mclsData.itypeSCF_km = cboType_km.SelectedIndex
        UpdateGeoDetermin_SCF_km()
    End Sub

#End Region

#Region "Subs for Loading Tab"

    ''' <summary>
    ''' The spectrum source switch has no frame guard and does not touch iProbParamCnt. It only
    ''' records file versus Weibull input and refreshes that section.
    ''' </summary>
    Private Sub radSpmFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSpmFile.CheckedChanged, radSpmWeibull.CheckedChanged
        If radSpmFile.Checked = True Then
            mclsData.iParamSpmFile = eLoadDeter.SpmFile
            UpdateLoadDetermin_SpmFile()
        Else
            mclsData.iParamSpmFile = eLoadDeter.Weibullian
            UpdateLoadDetermin_SpmFile()
        End If
    End Sub

    ''' <summary>
    ''' The membrane and bending toggles are gated by the transfer-function frame. They use the
    ''' eDeterLoad values and the same single-count rule as the geometry toggles.
    ''' </summary>
    Private Sub radDeter_Membrane_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDeter_Membrane.CheckedChanged, radProb_Membrane.CheckedChanged
        If fraTransferFunc.Enabled = False Then Exit Sub
        If radDeter_Membrane.Checked Then
            mclsData.iParamMembrane = eDeterLoad.DeterDist
            If sender.text = "Deterministic" Then
                mclsData.iProbParamCnt -= 1
            End If
            UpdateLoadDetermin_Membrane()
        Else
            mclsData.iParamMembrane = eDeterLoad.ProbDist
            If sender.text = "Probabilistic" Then
                mclsData.iProbParamCnt += 1
            End If
            UpdateLoadDetermin_Membrane()
        End If
    End Sub

    Private Sub radDeter_Bending_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDeter_Bending.CheckedChanged, radProb_Bending.CheckedChanged
        If fraTransferFunc.Enabled = False Then Exit Sub
        If radDeter_Bending.Checked Then
            mclsData.iParamBending = eDeterLoad.DeterDist
            If sender.text = "Deterministic" Then
                mclsData.iProbParamCnt -= 1
            End If
            UpdateLoadDetermin_Bending()
        Else
            mclsData.iParamBending = eDeterLoad.ProbDist
            If sender.text = "Probabilistic" Then
                mclsData.iProbParamCnt += 1
            End If
            UpdateLoadDetermin_Bending()
        End If
    End Sub

    ''' <summary>
    ''' The primary and secondary load toggles are gated by fraMaxLds and use the eDeter values.
    ''' </summary>
    Private Sub radDeter_Primary_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDeter_PriMem.CheckedChanged, radProb_PriMem.CheckedChanged
        If fraMaxLds.Enabled = False Then Exit Sub
        If radDeter_PriMem.Checked Then
            mclsData.iParamPriMem = eDeter.Deterministic
            If sender.text = "Deterministic" Then
                mclsData.iProbParamCnt -= 1
            End If
            UpdateLoadDetermin_PriMem()
        Else
            mclsData.iParamPriMem = eDeter.Probabilistic
            If sender.text = "Probabilistic" Then
                mclsData.iProbParamCnt += 1
            End If
            UpdateLoadDetermin_PriMem()
        End If
    End Sub

    Private Sub radDeter_Second_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDeter_SecMem.CheckedChanged, radProb_SecMem.CheckedChanged
        If fraMaxLds.Enabled = False Then Exit Sub
        If radDeter_SecMem.Checked Then
            mclsData.iParamSecMem = eDeter.Deterministic
            If sender.text = "Deterministic" Then
                mclsData.iProbParamCnt -= 1
            End If
            UpdateLoadDetermin_SecMem()
        Else
            mclsData.iParamSecMem = eDeter.Probabilistic
            If sender.text = "Probabilistic" Then
                mclsData.iProbParamCnt += 1
            End If
            UpdateLoadDetermin_SecMem()
        End If
    End Sub

    ''' <summary>
    ''' The four load type combos store the zero-based distribution index and refresh the matching
    ''' labels.
    ''' </summary>
    Private Sub cboType_Membrane_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboType_Membrane.SelectedIndexChanged
        mclsData.iTypeMembrane = cboType_Membrane.SelectedIndex
        UpdateLoadProbType_Membrane()
    End Sub

    Private Sub cboType_Bending_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboType_Bending.SelectedIndexChanged
        mclsData.iTypeBending = cboType_Bending.SelectedIndex
        UpdateLoadProbType_Bending()
    End Sub

    Private Sub cboTypePrimary_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTypePriMem.SelectedIndexChanged
        mclsData.iTypePriMem = cboTypePriMem.SelectedIndex
        UpdateLoadProbType_PriMem()
    End Sub

    Private Sub cboTypeSecond_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTypeSecMem.SelectedIndexChanged
        mclsData.iTypeSecMem = cboTypeSecMem.SelectedIndex
        UpdateLoadProbType_SecMem()
    End Sub

    ''' <summary>
    ''' Lets the user pick a .spm file, finds its format with SelectSpmRoutine, and reads it through
    ''' clsFileIORead. Any exception in the sequence ends in the generic load-error message.
    ''' </summary>
    Private Sub cmdSpmBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSpmBrowse.Click
        Dim dlg As OpenFileDialog
        ' Set before SelectSpmRoutine, which resets mbFRead to True on success or False if probing
        ' the file fails. It then gates both read calls below.
        mbFRead = True
        dlg = New System.Windows.Forms.OpenFileDialog
        Try

            dlg.CheckFileExists = True
            dlg.Filter = "Spectrum File (*spm)|*.spm"
            If String.IsNullOrEmpty(txtSpmFile.Text) = True Or My.Computer.FileSystem.FileExists(txtSpmFile.Text) = False Then
                ' With no usable current file, the dialog starts from the last path minus its last
                ' four characters. For example, "run.dat" becomes "run". A path shorter than four
                ' characters makes Substring throw, which lands in the Catch.
                dlg.FileName = gsLastFilePath.Substring(0, gsLastFilePath.Length - 4)
            Else
                dlg.FileName = txtSpmFile.Text
            End If

            Dim result As DialogResult = dlg.ShowDialog()
            If result = DialogResult.Cancel Then
                Exit Sub
            End If
            mclsData.sSpmFile = dlg.FileName
            gsLastFilePath = dlg.FileName

            ' Shared spectrum tables are reset before reading so a new file does not mix with the
            ' previous one.
            gclsFtgTab.ResetFtgSpm()
            gclsRainTab.iFormSwitch = 1
            Dim clsTemp As New clsFileIORead
            gbBatchmode = True
            ' True means a comma-delimited file or a flaw file of version 3.14 or earlier, read by
            ' the older reader. False comes from a newer flaw file, or from a failed probe, which
            ' returns the default False with mbFRead cleared, so nothing is read.
            If SelectSpmRoutine(dlg.FileName) Then
                If mbFRead Then
                    clsTemp.OLDViewSpmReadFile(dlg.FileName)
                End If
            Else
                'Default file type version (file version is this version, table type is 0)
                gclsFtgTab.miMajor = miMajor
                gclsFtgTab.miMinor = miMinor
                If mbFRead Then
                    clsTemp.ReadSpmv314(dlg.FileName)
                End If
            End If
            clsTemp.Dispose()
            clsTemp = Nothing
            ' The form takes the file's spectrum type and path only when the read was not
            ' cancelled and the shared table reports a successful read.
            If Not gbCancel And gclsFtgTab.mbFRead Then
                mclsData.iSpmType = gclsFtgTab.iSPMType
                Me.txtSpmFile.Text = gsLastFilePath
                UpdateLoadTabUnits()
            End If

        Catch EX As Exception
            MessageBox.Show("Error in file load." & vbCrLf & "Incorrect file type", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the older reader should be used. It also sets miMajor, miMinor and
    ''' mfVersion and copies the version into gclsFtgTab.
    ''' </summary>
    Public Function SelectSpmRoutine(ByVal sSpmFile As String) As Boolean
        Dim iSPMFile As Short
        Dim f3, f4, f5 As Single
        Dim vTemp1 As String = ""
        Dim version As String
        Dim bTemp As Boolean

        'This function figures out what kind of *.spm file is being read in.  It can handle one of two cases.  
        'If case 1, it is comma delimitted.  If case 2, it is a flaw*.spm file.  This routine only has to deliniate
        'between these two files as the other file (log.spm) is never read in by this program.
        Try
            ' mfVersion stays 1 for comma-delimited files, since only flaw files carry a version.
            mfVersion = 1
            bTemp = True
            iSPMFile = FreeFile()
            'Determine filetype (*.spmfile or comma delimmited file)
            FileOpen(iSPMFile, sSpmFile, OpenMode.Input)
            ' Input stops at the first comma or line end, so vTemp1 holds only the first field. A
            ' first field under 4 characters is taken as a comma-delimited file.
            Input(iSPMFile, vTemp1)

            If vTemp1.Length >= 4 AndAlso vTemp1.Substring(0, 4).ToLower = "flaw" Then
                modUtils.GetVersion(f3, f4, f5, vTemp1)
                miMajor = CInt(f3)
                miMinor = CInt(f4)
                ' Versions up to 3.14 give True. For example, 3.12 and 2.20 give True, while 3.15
                ' and 4.0 give False.
                If f3 < 3 Or (f3 = 3 And f4 <= 14) Then
                    bTemp = True
                Else
                    bTemp = False
                End If
                ' The version is rebuilt as text and then converted. Major 3 with minor 14 gives
                ' "3.14", so 3.14. Minor 5 gives "3.5", not 3.05.
                version = f3 & "." & f4
                mfVersion = CSng(version)

            Else
                'Case 1
                bTemp = True
            End If
            'Default frmLoadsReadSpm file type version (file version is this version, table type is 0)
            gclsFtgTab.miMinor = miMinor
            gclsFtgTab.miMajor = miMajor
            mbFRead = True
            Return bTemp
        Catch ex As Exception
            ' Interactive runs show the error. Batch runs record it in msBatchQA instead, so no
            ' dialog blocks the batch.
            If gclsBatch.miBatchRun = 0 Then
                MessageBox.Show(ex.Message, "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                gclsBatch.msBatchQA = ex.Message
            End If
            mbFRead = False
        Finally
            ' The Finally closes the file handle whether the probe succeeded or threw.
            FileClose(iSPMFile)
        End Try
    End Function

    ''' <summary>
    ''' Index 0 means parallel and index 1 means not parallel. Any other index, including -1, leaves
    ''' bParallel as it was.
    ''' </summary>
    Private Sub cboFracWeldOrient_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFracWeldOrient.SelectedIndexChanged
        If cboFracWeldOrient.SelectedIndex = 0 Then
            mclsData.bParallel = True
        ElseIf cboFracWeldOrient.SelectedIndex = 1 Then
            mclsData.bParallel = False
        End If
    End Sub

    ''' <summary>
    ''' Same mapping for the bending restraint flag: 0 sets True and 1 sets False.
    ''' </summary>
    Private Sub cboFracBendRest_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFracBendRest.SelectedIndexChanged
        If cboFracBendRest.SelectedIndex = 0 Then
            mclsData.bBendRest = True
        ElseIf cboFracBendRest.SelectedIndex = 1 Then
            mclsData.bBendRest = False
        End If
    End Sub

#End Region
#Region "Subs for Materials Tab"
    ''' <summary>
    ''' The yield strength toggles follow the geometry pattern: they exit while their frame is
    ''' disabled and change iProbParamCnt only for the sender whose text matches the branch.
    ''' </summary>
    Private Sub radDeter_YS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDeter_YS.CheckedChanged, radProb_YS.CheckedChanged
        If fraYS.Enabled = False Then Exit Sub
        If radDeter_YS.Checked Then
            mclsData.iParamYS = eDeter.Deterministic
            If sender.text = "Deterministic" Then
                mclsData.iProbParamCnt -= 1
            End If
            UpdateMtlDetermin_YS()
        Else
            mclsData.iParamYS = eDeter.Probabilistic
            If sender.text = "Probabilistic" Then
                mclsData.iProbParamCnt += 1
            End If
            UpdateMtlDetermin_YS()
        End If
    End Sub

    Private Sub radDeter_YSWM_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDeter_YSWM.CheckedChanged, radProb_YSWM.CheckedChanged
        If fraYSWM.Enabled = False Then Exit Sub
        If radDeter_YSWM.Checked Then
            mclsData.iParamYSWM = eDeter.Deterministic
            If sender.text = "Deterministic" Then
                mclsData.iProbParamCnt -= 1
            End If
            UpdateMtlDetermin_YSWM()
        Else
            mclsData.iParamYSWM = eDeter.Probabilistic
            If sender.text = "Probabilistic" Then
                mclsData.iProbParamCnt += 1
            End If
            UpdateMtlDetermin_YSWM()
        End If
    End Sub

#End Region
#End Region

End Class

Option Strict Off
Option Explicit On
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Fatigue tab

    Private Sub cboFtgUnits_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFtgUnits.SelectedIndexChanged
        ' SetFtgUnits takes no argument, unlike the rain tab's unit handler, which is passed the
        ' new index.
        gclsFtgTab.SetFtgUnits()
    End Sub

    Private Sub cboFtgUnits_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFtgUnits.Leave
        ' The check on leaving is CheckCBOUnits, not CheckCBOContents, and it is given
        ' gclsFtgTab.iFTGUnits, the value frmGeometry reads to label its boxes in mm or in and the
        ' tab switch uses for the shared unit factors.
        CheckCBOUnits(cboFtgUnits, gclsFtgTab.iFTGUnits)
    End Sub

    ''' <summary>
    ''' Entering a case combo keeps its index for the check on leaving it.
    ''' </summary>
    Private Sub cboFtgCase_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFtgForm.Enter, cboFtgSection.Enter, cboFtgOrient.Enter, cboFtgFlawType.Enter, cboFtgLocation.Enter
        ' One shared field is enough because only one combo has focus at a time; entering the next
        ' combo overwrites it before that combo's own Leave reads it.
        gclsFtgTab.iListIndex = CType(sender, ComboBox).SelectedIndex
    End Sub

    Private Sub cboFtgCase_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFtgSection.Leave, cboFtgOrient.Leave, cboFtgFlawType.Leave
        ' Only the section, orientation and flaw type combos are checked here; the formulation
        ' combo has its own Leave handler, and no Leave of the location combo is handled here.
        CheckCBOContents(CType(sender, ComboBox), gclsFtgTab.iListIndex)
    End Sub

    Private Sub cboFtgForm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFtgForm.SelectedIndexChanged
        gclsFtgTab.CBOFtgFormulation()
    End Sub

    Private Sub cboFtgForm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFtgForm.Leave
        ' CBOFtgFormLoseFocus is called in place of the index check that the other case combos
        ' get.
        gclsFtgTab.CBOFtgFormLoseFocus()
    End Sub

    Private Sub cboFtgSection_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFtgSection.SelectedIndexChanged
        ' Each case combo's change goes to its own method on gclsFtgTab.
        gclsFtgTab.CBOFtgSectionType()
    End Sub

    Private Sub cboFtgOrient_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFtgOrient.SelectedIndexChanged
        gclsFtgTab.CBOFtgOrientation()
    End Sub

    Private Sub cboFtgFlawType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFtgFlawType.SelectedIndexChanged
        gclsFtgTab.CBOFtgFlawTypes()
    End Sub

    Private Sub cboFtgLocation_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFtgLocation.SelectedIndexChanged
        gclsFtgTab.CBOFtgLocations()
    End Sub

    Private Sub cmdFtgGeometry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFtgGeometry.Click
        gclsFtgTab.CMDFtgGeo()
    End Sub

    Private Sub cmdFtgMtl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFtgMtl.Click
        ' frmGeometry.SaveVals enables this button once the geometry is accepted, so material data
        ' follow the geometry.
        gclsFtgTab.CMDFtgMaterial()
    End Sub

    Private Sub cmdFtgStresses_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFtgStresses.Click
        gclsFtgTab.CMDFtgStress()
    End Sub

    Private Sub cmdFtgReadSPM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFtgReadSPM.Click
        gclsFtgTab.CMDFtgReadSPMFile()
    End Sub

    Private Sub cmdFtgDefineSPM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFtgDefineSPM.Click
        ' Both this dialog and the options dialog below are modal, so the handler resumes only
        ' when they close.
        frmDefineSpectrum.ShowDialog()
    End Sub

    Private Sub cmdFtgOpts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFtgOpts.Click
        frmFtgOpts.ShowDialog()
    End Sub

    ''' <summary>
    ''' Each run (or Continue of a stepped run) works on new calculation objects; the state a
    ''' Continue needs is kept in gclsFtgTab.
    ''' </summary>
    Private Sub cmdFtgRun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFtgRun.Click
        Dim clsFtg As New clsCalcFtg
        Dim clsSN As New clsCalcSN
        ' All calculation work happens inside this call; the objects are disposed as soon as it
        ' returns, so nothing may keep them past it.
        gclsFtgTab.CMDFtgRunCalcs(clsFtg, clsSN)
        clsFtg.Dispose()
        clsSN.Dispose()
    End Sub

    Private Sub cmdFtgChrtDepth_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFtgChrtDepth.Click
        ' Depth and length charts are separate commands on the same tab object.
        gclsFtgTab.CMDFtgChrtDeptha()
    End Sub

    Private Sub cmdFtgChrtLen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFtgChrtLen.Click
        gclsFtgTab.CMDFtgChrtLength()
    End Sub

    Private Sub cmdFtgSaveChrt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFtgSaveChrt.Click
        gclsFtgTab.CMDFtgSaveChart()
    End Sub

    Private Sub cmdFtgPrintChrt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFtgPrintChrt.Click
        gclsFtgTab.CMDFtgPrintChart()
    End Sub

    Private Sub cmdFtgSaveSN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFtgSaveSN.Click
        gclsFtgTab.CMDFtgSaveSNResults()
    End Sub

    Private Sub cmdFtgReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFtgReset.Click
        gclsFtgTab.CMDFtgResetTab()
    End Sub

    Private Sub cmdFtgHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFtgHelp.Click
        Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\fatigue_tab.htm")
    End Sub

    Private Sub chrtFtgTab_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chrtFtgTab.MouseUp
        ' Only a right click on the fatigue chart opens its properties, as on the rainflow charts.
        If e.Button = MouseButtons.Right Then chrtFtgTab.ShowProperties()
    End Sub

End Class

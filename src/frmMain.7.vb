Option Strict Off
Option Explicit On
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Fracture (failure assessment) tab

    Private Sub cboFracUnits_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFracUnits.SelectedIndexChanged
        ' SelectedIndexChanged also fires when code sets SelectedIndex, not only when the user
        ' picks an item, so CBOFracUnitsChange runs on programmatic changes as well.
        gclsFracTab.CBOFracUnitsChange()
    End Sub

    Private Sub cboFracUnits_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFracUnits.Leave
        CheckCBOUnits(cboFracUnits, gclsFracTab.iFRACUnits)
    End Sub

    ''' <summary>
    ''' Entering a case combo keeps its index for the check on leaving it.
    ''' </summary>
    Private Sub cboFracCase_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFracForm.Enter, cboFracSection.Enter, cboFracOrient.Enter, cboFracFlawType.Enter, cboFracLocation.Enter, cboFracOpt1.Enter, cboFracBendRest.Enter
        ' One field, miListIndex, serves all seven combos, so it holds the index of whichever
        ' combo was entered last; the Leave check reads it back for the combo being left.
        gclsFracTab.miListIndex = CType(sender, ComboBox).SelectedIndex
    End Sub

    ''' <summary>
    ''' cboFracForm is missing from this list although its Enter is handled above, because its Leave
    ''' goes to cboFracForm_Leave, which calls CBOFracFormLostFoc instead of CheckCBOContents.
    ''' </summary>
    Private Sub cboFracCase_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFracSection.Leave, cboFracOrient.Leave, cboFracFlawType.Leave, cboFracLocation.Leave, cboFracOpt1.Leave, cboFracBendRest.Leave
        CheckCBOContents(CType(sender, ComboBox), gclsFracTab.miListIndex)
    End Sub

    Private Sub cboFracForm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFracForm.SelectedIndexChanged
        ' This and the other case combos below each send a change of selection straight to their
        ' own gclsFracTab method, with no check or argument added here.
        gclsFracTab.CBOFracFormulation()
    End Sub

    Private Sub cboFracForm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFracForm.Leave
        gclsFracTab.CBOFracFormLostFoc()
    End Sub

    Private Sub cboFracSection_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFracSection.SelectedIndexChanged
        gclsFracTab.CBOFracSectionType()
    End Sub

    Private Sub cboFracFlawType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFracFlawType.SelectedIndexChanged
        gclsFracTab.CBOFracFlawTypes()
    End Sub

    Private Sub cboFracOrient_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFracOrient.SelectedIndexChanged
        gclsFracTab.CBOFracOrientation()
    End Sub

    Private Sub cboFracLocation_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFracLocation.SelectedIndexChanged
        gclsFracTab.CBOFracLocations()
    End Sub

    Private Sub cboFracOpt1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFracOpt1.SelectedIndexChanged
        gclsFracTab.CBOFracParallelOrProduct()
    End Sub

    Private Sub cboFracBendRest_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFracBendRest.SelectedIndexChanged
        gclsFracTab.CBOFracBendRestraint()
    End Sub

    Private Sub cmdFracGeo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFracGeo.Click
        ' ShowDialog blocks until the geometry form closes; a form shown this way is hidden, not
        ' disposed, when it closes, so the default instance keeps its state for the next click.
        frmGeometryFrac.ShowDialog()
    End Sub

    Private Sub cmdFracMtl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFracMtl.Click
        gclsFracTab.CMDFracMaterial()
    End Sub

    Private Sub cmdFracUserStress_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFracUserStress.Click
        ' This uses the same modal default-instance pattern as the geometry button:
        ' frmStressesFrac is not disposed, so it reopens holding what it had.
        frmStressesFrac.ShowDialog()
    End Sub

    Private Sub cmdFracFileStress_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFracFileStress.Click
        gclsFracTab.CMDFracReadStress()
    End Sub

    Private Sub cmdFracOpts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFracOpts.Click
        ' This form is also modal and left undisposed, unlike frmBatch and frmProbabilistic, which
        ' cmdBatchForm_Click and cmdProbabalistic_Click dispose after showing.
        frmFracOpts.ShowDialog()
    End Sub

    Private Sub cmdFracRun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFracRun.Click
        gclsFracTab.CMDFracRunCalcs()
    End Sub

    Private Sub cmdFracChrtDepth_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFracChrtDepth.Click
        gclsFracTab.CMDFracChartDepth()
    End Sub

    Private Sub cmdFracChrtLen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFracChrtLen.Click
        gclsFracTab.CMDFracChartLen()
    End Sub

    Private Sub cmdFracChrtFAD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFracChrtFAD.Click
        gclsFracTab.CMDFracChartFAD()
    End Sub

    Private Sub cmdFracReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFracReset.Click
        gclsFracTab.CMDFractureReset()
    End Sub

    Private Sub cmdFracSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFracSave.Click
        gclsFracTab.CMDFractureSave()
    End Sub

    Private Sub cmdFracSaveChrt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFracSaveChrt.Click
        gclsFracTab.CMDFracSaveChart()
    End Sub

    Private Sub cmdFracPrintChrt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFracPrintChrt.Click
        gclsFracTab.CMDFracPrintChart()
    End Sub

    Private Sub chrtFinalFail_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chrtFinalFail.MouseUp
        ' Only a right-button release opens the chart's properties; releasing any other button
        ' does nothing.
        If e.Button = MouseButtons.Right Then chrtFinalFail.ShowProperties()
    End Sub

End Class

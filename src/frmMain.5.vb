Option Strict Off
Option Explicit On
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Load characterization (rainflow) tab

    Private Sub cboUnitsLoad_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUnitsLoad.SelectedIndexChanged
        ' The new index goes straight to the rain tab object; cboUnitsLoad_Leave later checks the
        ' combo against gclsRainTab.iLoadUnits, the same value the tab switch reads to set the
        ' shared unit factors.
        gclsRainTab.SetUnitsRainTab(cboUnitsLoad.SelectedIndex)
    End Sub

    Private Sub cboUnitsLoad_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUnitsLoad.Leave
        ' Unlike the other combos here, the index compared on leaving is not kept on Enter but
        ' read from the tab object's own units field.
        CheckCBOContents(cboUnitsLoad, gclsRainTab.iLoadUnits)
    End Sub

    Private Sub cboTypeLoad_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTypeLoad.Enter
        ' Kept on entry so that the value from before any edit is the one handed to the check on
        ' leaving; Enter fires before Leave for the same control.
        miRainLstIdx = cboTypeLoad.SelectedIndex
    End Sub

    Private Sub cboTypeLoad_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTypeLoad.SelectedIndexChanged
        gclsRainTab.SetLoadType()
    End Sub

    Private Sub cboTypeLoad_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTypeLoad.Leave
        CheckCBOContents(cboTypeLoad, miRainLstIdx)
    End Sub

    Private Sub cboRainChart_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRainChart.Enter
        ' The chart combo keeps its index in gclsRainTab.iListIndex rather than in a form field,
        ' and cboRainChart_Leave hands that same field to the check.
        gclsRainTab.iListIndex = cboRainChart.SelectedIndex
    End Sub

    Private Sub cboRainChart_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRainChart.SelectedIndexChanged
        gclsRainTab.CboRainChartCode()
    End Sub

    Private Sub cboRainChart_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRainChart.Leave
        CheckCBOContents(cboRainChart, gclsRainTab.iListIndex)
    End Sub

    Private Sub chkLoadQYC_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLoadQYC.CheckedChanged
        ' Called for both checking and unchecking, since CheckedChanged fires on each change of
        ' state.
        gclsRainTab.ChkSpmEqCode()
    End Sub

    Private Sub cmdLoadQYC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLoadQYC.Click
        gclsRainTab.ViewSpmEqInputs()
    End Sub

    Private Sub cmdRainNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRainNew.Click
        gclsRainTab.CmdNewRainflow()
    End Sub

    Private Sub cmdRainAppend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRainAppend.Click
        gclsRainTab.CmdAppendRainflow()
    End Sub

    Private Sub cmdRainOpenExist_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRainOpenExist.Click
        gclsRainTab.CmdRainViewExist()
    End Sub

    Private Sub cmdRainSummary_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRainSummary.Click
        ' Shown modally, so this handler does not return until the summary form is closed.
        frmRainflow_Summary.ShowDialog()
    End Sub

    Private Sub cmdRainRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRainRefresh.Click
        gclsRainTab.CmdRainRefreshChart()
    End Sub

    Private Sub cmdRainChrtMovePrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRainChrtMovePrev.Click
        ' Moving back takes no arguments, whereas moving forward also needs the chart and the bin
        ' range.
        gclsRainTab.MovePrevRainChrt()
    End Sub

    Private Sub cmdRainChrtMoveNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRainChrtMoveNext.Click
        ' The bin range box must hold a number when Next is clicked, because CSng raises an
        ' InvalidCastException on text that cannot be converted.
        gclsRainTab.LoadMoveNext(False, chrtRainTab, CSng(txtRainBinRange.Text))
    End Sub

    Private Sub cmdRainSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRainSave.Click
        gclsRainTab.CmdSaveRainFiles()
    End Sub

    Private Sub cmdRainSaveChart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRainSaveChart.Click
        gclsRainTab.CmdRainSaveChrt()
    End Sub

    Private Sub cmdRainPrintChart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRainPrintChart.Click
        gclsRainTab.CmdRainPrintChrt()
    End Sub

    Private Sub cmdRainReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRainReset.Click
        gclsRainTab.CmdRainResetAll()
    End Sub

    Private Sub cmdRainHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRainHelp.Click
        ' The topic path lies inside the compiled help file; the fatigue tab and the geometry form
        ' open other topics of the same file.
        Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\load_tab.htm")
    End Sub

    Private Sub txtRainBinRange_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRainBinRange.Enter
        HighlightTxtVal(txtRainBinRange)
    End Sub

    Private Sub txtRainBinRange_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRainBinRange.TextChanged, txtRainYAxis.TextChanged
        ' This one handler serves both the bin range and the y-axis boxes, so typing in either
        ' calls TxtRainBinClick.
        gclsRainTab.TxtRainBinClick()
    End Sub

    Private Sub txtRainBinRange_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRainBinRange.Leave
        ' Leaving the box runs a separate step from the TextChanged call, which fires on each
        ' change while typing.
        gclsRainTab.TXTRainBinRangeLoseFocus()
    End Sub

    Private Sub txtRainMnBin_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRainMnBin.Enter
        HighlightTxtVal(txtRainMnBin)
    End Sub

    Private Sub txtRainMnBin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRainMnBin.TextChanged
        ' Runs on every change of the text, including a partial number while the user is still
        ' typing.
        gclsRainTab.TxtRainMnBinClick()
    End Sub

    Private Sub txtRainMnBin_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRainMnBin.Leave
        gclsRainTab.TXTRainMnBinLoseFocus()
    End Sub

    Private Sub txtRainYAxis_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRainYAxis.Enter
        HighlightTxtVal(txtRainYAxis)
    End Sub

    ''' <summary>
    ''' A right click on a chart shows its properties.
    ''' </summary>
    Private Sub chrtRainTab_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chrtRainTab.MouseUp
        If e.Button = MouseButtons.Right Then chrtRainTab.ShowProperties()
    End Sub

    Private Sub chrtRainflow3D_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chrtRainflow3D.MouseUp
        ' Same rule as the 2D chart: only the right button opens the properties, and other buttons
        ' do nothing here.
        If e.Button = MouseButtons.Right Then chrtRainflow3D.ShowProperties()
    End Sub

End Class

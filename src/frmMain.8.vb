Option Strict Off
Option Explicit On
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Report tab, batch and probabilistic buttons

    Private Sub cmdSumSpm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSumSpm.Click
        gclsReportTab.CMDSummarySpm()
    End Sub

    Private Sub cmdSumSpmChrt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSumSpmChrt.Click
        gclsReportTab.CMDSumSpmChart()
    End Sub

    Private Sub cmdSumFtg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSumFtg.Click
        gclsReportTab.CMDSummaryFtg()
    End Sub

    Private Sub cmdSumFtgChrt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSumFtgChrt.Click
        gclsReportTab.CMDSumFtgChart()
    End Sub

    Private Sub cmdSumFrac_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSumFrac.Click
        gclsReportTab.CMDSummaryFrac()
    End Sub

    Private Sub cmdSumFracChrt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSumFracChrt.Click
        gclsReportTab.CMDSumFracChart()
    End Sub

    Private Sub cmdSumTitlePage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSumTitlePage.Click
        gclsReportTab.CMDSummaryTitlePage()
    End Sub

    Private Sub cmdSumBatch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSumBatch.Click
        gclsReportTab.CMDSummaryBatch()
    End Sub

    Private Sub cmdSumClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSumClear.Click
        gclsReportTab.CMDSummaryClear()
    End Sub

    ''' <summary>
    ''' The batch classes reach the window as frmBatch, so the default instance is shown; it is
    ''' disposed after so that the next run starts with its own calculation classes.
    ''' </summary>
    Private Sub cmdBatchForm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBatchForm.Click
        frmBatch.ShowDialog(Me)
        frmBatch.Dispose()
    End Sub

    ''' <summary>
    ''' The module reaches its own controls as frmProbabilistic, so the default instance is shown.
    ''' </summary>
    Private Sub cmdProbabalistic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdProbabalistic.Click
        frmProbabilistic.ShowDialog(Me)
        frmProbabilistic.Dispose()
    End Sub

End Class

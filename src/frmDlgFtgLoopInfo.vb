Option Strict Off
Option Explicit On
''' <summary>
''' Asked once per fracture run when the stresses hold several cases: view and chart each case
''' (the run stops after each one and the run button reads Continue), calculate all cases, or
''' cancel the run. The answer is gclsFracTab.miContinueLoop (0, 1 or 2).
''' </summary>
Public Class frmDlgFtgLoopInfo

    Private Sub frmDlgFtgLoopInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Closing the dialog any other way cancels the run.
        gclsFracTab.miContinueLoop = 2
    End Sub

    Private Sub cmdViewEach_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewEach.Click
        gclsFracTab.miContinueLoop = 0
        Me.Close()
    End Sub

    Private Sub cmdRunAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRunAll.Click
        gclsFracTab.miContinueLoop = 1
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        gclsFracTab.miContinueLoop = 2
        gclsFracTab.ResetFracTabResults()
        gclsFracTab.ResetFracChart()
        Me.Close()
    End Sub

End Class

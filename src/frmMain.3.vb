' Restores summary-report undo snapshots, saves the summary through the report-tab object, and
' opens help topics.
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Restores snapshot miUndoPosition - 1, then steps back one, so repeated clicks walk through
    ''' older snapshots; at position 1 nothing earlier exists.
    ''' </summary>
    Private Sub cmdSumUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSumUndo.Click
        If miUndoPosition - 1 = 0 Then
            Return
        End If

        ' Freezes redraw during the load and caret move; LockWindowUpdate(0) releases it.
        LockWindowUpdate(rtfSumReport.Handle.ToInt32)
        rtfSumReport.LoadFile(msUndobuffer(miUndoPosition - 1))
        ' The caret lands 200 characters past the offset stored with that snapshot.
        rtfSumReport.SelectionStart = mlUndobufferCur(miUndoPosition - 1) + 200
        If miUndoPosition > 1 Then
            miUndoPosition = miUndoPosition - 1
        End If
        LockWindowUpdate(0)
    End Sub

    Private Sub cmdSumSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSumSave.Click
        gclsReportTab.CMDSummarySave()
    End Sub
    Private Sub cmdFracHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFracHelp.Click
        Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\fracture_tab.htm")
    End Sub
    Private Sub cmdSumHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSumHelp.Click
        Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\report_tab.htm")
    End Sub
End Class

Option Strict Off
Option Explicit On
Partial Public Class clsTabReport
    Private Sub WriteFormTitleBS7910(ByVal iFNum As Short)
    End Sub
    Private Sub WriteFormTitleNG18(ByVal iFNum As Short)
    End Sub
    Private Sub WriteFracCaseDetails314(ByVal iFNum As Short)
    End Sub
    Private Sub WriteFracGeo314(ByVal iFNum As Short)
    End Sub
    Private Sub WriteMats314(ByVal iFNum As Short)
    End Sub
    Private Sub WriteStresses314(ByVal iFNum As Short)
    End Sub
    Private Sub WriteFracOpts314(ByVal iFNum As Short)
    End Sub
    Private Sub WriteFr1OrFr2_314(ByVal iFNum As Short)
    End Sub
    Private Sub WriteFr3_314(ByVal iFNum As Short)
    End Sub
    Private Sub ReadBatchFile(ByVal iFNum As Short, ByRef sBatchStrs(,) As String, ByRef sBatchDeps(,) As Single, ByRef sBatchLbls() As String)
    End Sub
    Private Sub ReadSNBatchFile(ByVal iFNum As Short, ByRef sBatchStrs(,) As String, ByRef sBatchDeps(,) As Single, ByRef sBatchLbls() As String)
    End Sub
    Public Sub CMDSummarySave()
    End Sub
End Class

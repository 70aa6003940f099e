Option Strict Off
Option Explicit On
Partial Public Class clsCalcBS79102A
    Private Sub FracCheckFlawType(ByRef bContinue As Boolean)
    End Sub
End Class

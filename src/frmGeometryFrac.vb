Option Strict Off
Option Explicit On
''' <summary>
''' Geometry of the fracture tab: the boxes of frmGeometry, filled from and saved to gclsFracTab.
''' </summary>
Public Class frmGeometryFrac
    Inherits frmGeometry

    Protected Overrides ReadOnly Property Tab() As Object
        Get
            Return gclsFracTab
        End Get
    End Property

    Protected Overrides ReadOnly Property Units() As Integer
        Get
            Return gclsFracTab.iFRACUnits
        End Get
    End Property

    Protected Overrides Sub SaveVals()
        With gclsFracTab
            .f_aFracFrm = .f_aDepthForm
            .f_cFracFrm = .f_cLengthForm
        End With
        frmMain.cmdFracMtl.Enabled = True
    End Sub

End Class

Public Class frmGeometryFrac
    Inherits System.Windows.Forms.Form
    Public WithEvents txtPipeD As New TextBox
    Public WithEvents txtWallThick As New TextBox
    Public WithEvents txtWidth As New TextBox
    Public WithEvents txtaDepth As New TextBox
    Public WithEvents txtEmbedDepthp As New TextBox
    Public WithEvents optFPShort As New RadioButton
    Public WithEvents optFPLong As New RadioButton
End Class

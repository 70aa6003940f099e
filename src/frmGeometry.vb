Public Class frmGeometry
    Inherits System.Windows.Forms.Form
End Class

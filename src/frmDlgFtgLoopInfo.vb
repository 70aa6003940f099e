Public Class frmDlgFtgLoopInfo
    Inherits System.Windows.Forms.Form
End Class

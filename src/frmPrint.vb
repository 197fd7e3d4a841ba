Public Class frmPrint
    Inherits System.Windows.Forms.Form
End Class

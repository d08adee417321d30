Partial Public Class frmTarifasAntiguas
    Inherits System.Windows.Forms.Form
End Class

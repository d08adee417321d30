Partial Public Class frmNumCurva
    Inherits braraZo.ctlFormRelleno

End Class

Partial Class frmNumCurva
    Inherits braraZo.ctlFormRelleno

    Friend WithEvents lblDato_10A As System.Windows.Forms.Label
    Friend WithEvents lblDato_09A As System.Windows.Forms.Label
    Friend WithEvents lblPend_10 As System.Windows.Forms.Label
    Friend WithEvents lblPend_09 As System.Windows.Forms.Label
    Friend WithEvents lblUso_09 As System.Windows.Forms.Label
    Friend WithEvents lblDato_08D As System.Windows.Forms.Label
    Friend WithEvents lblDato_07D As System.Windows.Forms.Label
    Friend WithEvents lblDato_08C As System.Windows.Forms.Label
    Friend WithEvents lblDato_07C As System.Windows.Forms.Label
    Friend WithEvents lblDato_08B As System.Windows.Forms.Label
    Friend WithEvents lblDato_07B As System.Windows.Forms.Label
    Friend WithEvents lblDato_08A As System.Windows.Forms.Label
    Friend WithEvents lblDato_07A As System.Windows.Forms.Label
    Friend WithEvents lblPend_08 As System.Windows.Forms.Label
    Friend WithEvents lblPend_07 As System.Windows.Forms.Label
    Friend WithEvents lblUso_07 As System.Windows.Forms.Label
    Friend WithEvents lblDato_06D As System.Windows.Forms.Label
    Friend WithEvents lblDato_05D As System.Windows.Forms.Label
    Friend WithEvents lblDato_06C As System.Windows.Forms.Label
    Friend WithEvents lblDato_05C As System.Windows.Forms.Label
    Friend WithEvents lblDato_06B As System.Windows.Forms.Label
End Class

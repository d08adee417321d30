Partial Class frmNumCurva
    Inherits braraZo.ctlFormRelleno

    Friend WithEvents lblDato_02B As System.Windows.Forms.Label
    Friend WithEvents lblDato_01B As System.Windows.Forms.Label
    Friend WithEvents lblDato_02A As System.Windows.Forms.Label
    Friend WithEvents lblDato_01A As System.Windows.Forms.Label
    Friend WithEvents lblPend_02 As System.Windows.Forms.Label
    Friend WithEvents lblPend_01 As System.Windows.Forms.Label
    Friend WithEvents lblUso_01 As System.Windows.Forms.Label
    Friend WithEvents lblDato_16D As System.Windows.Forms.Label
    Friend WithEvents lblDato_15D As System.Windows.Forms.Label
    Friend WithEvents lblDato_16C As System.Windows.Forms.Label
    Friend WithEvents lblDato_15C As System.Windows.Forms.Label
    Friend WithEvents lblDato_16B As System.Windows.Forms.Label
    Friend WithEvents lblDato_15B As System.Windows.Forms.Label
    Friend WithEvents lblDato_16A As System.Windows.Forms.Label
    Friend WithEvents lblDato_15A As System.Windows.Forms.Label
    Friend WithEvents lblPend_16 As System.Windows.Forms.Label
    Friend WithEvents lblPend_15 As System.Windows.Forms.Label
    Friend WithEvents lblUso_15 As System.Windows.Forms.Label
    Friend WithEvents lblDato_14D As System.Windows.Forms.Label
    Friend WithEvents lblDato_13D As System.Windows.Forms.Label
    Friend WithEvents lblDato_14C As System.Windows.Forms.Label
End Class

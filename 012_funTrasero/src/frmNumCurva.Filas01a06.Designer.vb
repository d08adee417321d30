Partial Class frmNumCurva
    Inherits braraZo.ctlFormRelleno

    Friend WithEvents lblDato_05B As System.Windows.Forms.Label
    Friend WithEvents lblDato_06A As System.Windows.Forms.Label
    Friend WithEvents lblDato_05A As System.Windows.Forms.Label
    Friend WithEvents lblPend_06 As System.Windows.Forms.Label
    Friend WithEvents lblPend_05 As System.Windows.Forms.Label
    Friend WithEvents lblUso_05 As System.Windows.Forms.Label
    Friend WithEvents lblDato_04D As System.Windows.Forms.Label
    Friend WithEvents lblDato_03D As System.Windows.Forms.Label
    Friend WithEvents lblDato_04C As System.Windows.Forms.Label
    Friend WithEvents lblDato_03C As System.Windows.Forms.Label
    Friend WithEvents lblDato_04B As System.Windows.Forms.Label
    Friend WithEvents lblDato_03B As System.Windows.Forms.Label
    Friend WithEvents lblDato_04A As System.Windows.Forms.Label
    Friend WithEvents lblDato_03A As System.Windows.Forms.Label
    Friend WithEvents lblPend_04 As System.Windows.Forms.Label
    Friend WithEvents lblPend_03 As System.Windows.Forms.Label
    Friend WithEvents lblUso_03 As System.Windows.Forms.Label
    Friend WithEvents lblDato_02D As System.Windows.Forms.Label
    Friend WithEvents lblDato_01D As System.Windows.Forms.Label
    Friend WithEvents lblDato_02C As System.Windows.Forms.Label
    Friend WithEvents lblDato_01C As System.Windows.Forms.Label
End Class

Partial Class frmNumCurva
    Inherits braraZo.ctlFormRelleno

    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Public WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Public WithEvents lblRotulo_1 As System.Windows.Forms.Label
    Friend WithEvents lblNota_1 As System.Windows.Forms.Label
    Friend WithEvents panFondo As System.Windows.Forms.Panel
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents panTabla As System.Windows.Forms.Panel
    Friend WithEvents lblDato_12D As System.Windows.Forms.Label
    Friend WithEvents lblDato_11D As System.Windows.Forms.Label
    Friend WithEvents lblDato_12C As System.Windows.Forms.Label
    Friend WithEvents lblDato_11C As System.Windows.Forms.Label
    Friend WithEvents lblDato_12B As System.Windows.Forms.Label
    Friend WithEvents lblDato_11B As System.Windows.Forms.Label
    Friend WithEvents lblDato_12A As System.Windows.Forms.Label
    Friend WithEvents lblDato_11A As System.Windows.Forms.Label
    Friend WithEvents lblPend_12 As System.Windows.Forms.Label
    Friend WithEvents lblPend_11 As System.Windows.Forms.Label
    Friend WithEvents lblUso_11 As System.Windows.Forms.Label
    Friend WithEvents lblDato_10D As System.Windows.Forms.Label
    Friend WithEvents lblDato_09D As System.Windows.Forms.Label
    Friend WithEvents lblDato_10C As System.Windows.Forms.Label
    Friend WithEvents lblDato_09C As System.Windows.Forms.Label
    Friend WithEvents lblDato_10B As System.Windows.Forms.Label
    Friend WithEvents lblDato_09B As System.Windows.Forms.Label
End Class

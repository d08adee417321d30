Partial Class frmTablaPresas
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblEle_1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblEle_2 As System.Windows.Forms.Label
    Friend WithEvents txtEle_2 As System.Windows.Forms.TextBox
    Friend WithEvents btnEle_2 As braraZo.ctlBotonBouncingHover
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblEle_4 As System.Windows.Forms.Label
    Friend WithEvents txtEle_4 As System.Windows.Forms.TextBox
    Friend WithEvents btnEle_4 As braraZo.ctlBotonBouncingHover
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblEle_3 As System.Windows.Forms.Label
    Friend WithEvents txtEle_3 As System.Windows.Forms.TextBox
    Friend WithEvents btnEle_3 As braraZo.ctlBotonBouncingHover
    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Friend WithEvents CtlPanelRelleno5 As braraZo.ctlPanelRelleno
    Friend WithEvents optBoton_2 As braraZo.ctlBotonBouncingHover
    Friend WithEvents optBoton_3 As braraZo.ctlBotonBouncingHover
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents optValor_2 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
End Class

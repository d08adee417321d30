Partial Class frmTarifasAntiguas
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtTarifaAlta_212 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_215 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_219 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_211 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_227 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_223 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_225 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_221 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_226 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_224 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_228 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_222 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_218 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_214 As System.Windows.Forms.TextBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Panel_21 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtTarifaBaja_224 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_223 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_218 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_217 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_216 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_215 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtTarifaBaja_227 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_225 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_220 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_219 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_222 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_221 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_214 As System.Windows.Forms.TextBox

End Class

Partial Class frmGraficoPibe
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtDatos_8 As System.Windows.Forms.TextBox
    Friend WithEvents chkCandado_7 As System.Windows.Forms.CheckBox
    Friend WithEvents btnAbajo_8 As System.Windows.Forms.Button
    Friend WithEvents btnArriba_8 As System.Windows.Forms.Button
    Public WithEvents lblUnis_8 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_8 As System.Windows.Forms.Label
    Friend WithEvents txtInc_8 As System.Windows.Forms.TextBox
    Friend WithEvents lblInc_8 As System.Windows.Forms.Label
    Friend WithEvents pan_7 As System.Windows.Forms.Panel
    Friend WithEvents txtDatos_7 As System.Windows.Forms.TextBox
    Friend WithEvents chkCandado_6 As System.Windows.Forms.CheckBox
    Friend WithEvents btnAbajo_7 As System.Windows.Forms.Button
    Friend WithEvents btnArriba_7 As System.Windows.Forms.Button
    Public WithEvents lblUnis_7 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_7 As System.Windows.Forms.Label
    Friend WithEvents txtInc_7 As System.Windows.Forms.TextBox
    Friend WithEvents lblInc_7 As System.Windows.Forms.Label
    Friend WithEvents pan_9 As System.Windows.Forms.Panel
    Friend WithEvents txtDatos_9 As System.Windows.Forms.TextBox
    Friend WithEvents btnAbajo_9 As System.Windows.Forms.Button
    Friend WithEvents btnArriba_9 As System.Windows.Forms.Button
    Public WithEvents lblUnis_9 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_9 As System.Windows.Forms.Label
    Friend WithEvents txtInc_9 As System.Windows.Forms.TextBox
    Friend WithEvents lblInc_9 As System.Windows.Forms.Label
    Friend WithEvents pan_10 As System.Windows.Forms.Panel
    Friend WithEvents lblDatos_11 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_10 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_11 As System.Windows.Forms.TextBox
    Friend WithEvents txtDatos_10 As System.Windows.Forms.TextBox
    Friend WithEvents btnAbajo_11 As System.Windows.Forms.Button
    Friend WithEvents btnArriba_11 As System.Windows.Forms.Button
    Friend WithEvents btnAbajo_10 As System.Windows.Forms.Button
    Friend WithEvents txtInc_11 As System.Windows.Forms.TextBox
    Friend WithEvents btnArriba_10 As System.Windows.Forms.Button
    Friend WithEvents lblInc_11 As System.Windows.Forms.Label
    Friend WithEvents txtInc_10 As System.Windows.Forms.TextBox
    Friend WithEvents lblInc_10 As System.Windows.Forms.Label
    Public WithEvents lblUnis_10 As System.Windows.Forms.Label
    Friend WithEvents cmbDatos_10 As System.Windows.Forms.ComboBox
    Public WithEvents lblRotu_10 As System.Windows.Forms.Label
    Friend WithEvents mnuDat_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pan_12 As System.Windows.Forms.Panel
    Friend WithEvents txtDatos_13 As System.Windows.Forms.TextBox
End Class

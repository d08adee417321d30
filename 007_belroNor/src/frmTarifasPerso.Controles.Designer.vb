Partial Class frmTarifasPerso
#Region "Código generado por el Diseñador de Windows Forms "
    Inherits braraZo.ctlFormRelleno
    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents panBot As System.Windows.Forms.Panel
    Friend WithEvents panLef As System.Windows.Forms.Panel
    Friend WithEvents panRig As System.Windows.Forms.Panel
    Friend WithEvents panCen As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents cmdTl_0 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdTl_1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdTl_2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdTl_3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdTl_4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdTl_5 As System.Windows.Forms.ToolStripButton

#End Region

    Friend WithEvents DataGridView_1 As System.Windows.Forms.DataGridView
    Friend WithEvents panTopTop As System.Windows.Forms.Panel
    Friend WithEvents panTopRig As System.Windows.Forms.Panel
    Friend WithEvents panTopLef As System.Windows.Forms.Panel
    Friend WithEvents btnAccion_3 As System.Windows.Forms.Button
    Friend WithEvents btnAccion_2 As System.Windows.Forms.Button
    Friend WithEvents btnAccion_1 As System.Windows.Forms.Button
    Friend WithEvents grp_2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDatos_6 As System.Windows.Forms.TextBox
    Friend WithEvents txtDatos_5 As System.Windows.Forms.TextBox
    Friend WithEvents lblDatos_6 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_5 As System.Windows.Forms.Label
    Friend WithEvents grp_1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDatos_4 As System.Windows.Forms.TextBox
    Friend WithEvents txtDatos_3 As System.Windows.Forms.TextBox
    Friend WithEvents lblDatos_4 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_3 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Friend WithEvents lblDatos_2 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblDatos_1 As System.Windows.Forms.Label
    Friend WithEvents chkDatos_2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDatos_1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblDatos_7 As System.Windows.Forms.Label
    Friend WithEvents cmbDatos_1 As System.Windows.Forms.ComboBox
    Friend WithEvents panCenCoste As System.Windows.Forms.Panel
    Friend WithEvents DataGridView_2 As System.Windows.Forms.DataGridView
    Friend WithEvents panCenCosteRig As System.Windows.Forms.Panel
    Friend WithEvents panCenCosteLef As System.Windows.Forms.Panel
    Friend WithEvents panCenCosteTop As System.Windows.Forms.Panel
    Friend WithEvents lblRotulo_1 As System.Windows.Forms.Label
    Friend WithEvents lblRotulo_2 As System.Windows.Forms.Label
    Friend WithEvents panCenReac As System.Windows.Forms.Panel
    Friend WithEvents panCenReacTop As System.Windows.Forms.Panel
    Friend WithEvents lblRotulo_5 As System.Windows.Forms.Label
    Friend WithEvents panCenCen As System.Windows.Forms.Panel
    Friend WithEvents DataGridView_5 As System.Windows.Forms.DataGridView
    Friend WithEvents panCenReacRig As System.Windows.Forms.Panel
    Friend WithEvents panCenReacLef As System.Windows.Forms.Panel
    Friend WithEvents panCenCenPeri As System.Windows.Forms.Panel
    Friend WithEvents panCenCenPeriRig As System.Windows.Forms.Panel
    Friend WithEvents panCenCenPeriLef As System.Windows.Forms.Panel
    Friend WithEvents panCenCenTempo As System.Windows.Forms.Panel
    Friend WithEvents panCenCenTempoRig As System.Windows.Forms.Panel
    Friend WithEvents panCenCenTempoLef As System.Windows.Forms.Panel
    Friend WithEvents panCenCenPeriTop As System.Windows.Forms.Panel
    Friend WithEvents lblRotulo_4 As System.Windows.Forms.Label
    Friend WithEvents panCenCenTempoTop As System.Windows.Forms.Panel
    Friend WithEvents lblRotulo_3 As System.Windows.Forms.Label
    Friend WithEvents DataGridView_4 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView_3 As System.Windows.Forms.DataGridView
End Class

' Declares the designer-maintained half of a partial form class that inherits
' braraZo.ctlFormRelleno. On disposal it releases the designer's components container, then hands
' off to the base class. It declares the child controls and context-menu items as Friend
' WithEvents fields. It also holds private state for the rest of the class: five numbered data
' tables with matching views and header decorators, boolean flags, print page settings, a tooltip,
' a color and a language string. It exposes a CambiaTarifas event typed by
' CambiaTarifasEventHandler.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTarifasPerso
    Inherits braraZo.ctlFormRelleno

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base Dispose run even when disposing the components container
        ' throws.
        Try
            ' Components are disposed only on an explicit Dispose call, where disposing is True,
            ' and only if the container was created; on the finalizer path, where disposing is
            ' False, they are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the class bind to these controls' events, and assigning a
    ''' new instance to a field moves those handlers to that instance.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents panTopBot As System.Windows.Forms.Panel
    Friend WithEvents txtDatos_10 As System.Windows.Forms.TextBox
    Friend WithEvents lblDatos_10 As System.Windows.Forms.Label
    Friend WithEvents chkDatos_4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDatos_3 As System.Windows.Forms.CheckBox
    Friend WithEvents btnCalendario As System.Windows.Forms.Button
    Friend WithEvents mnuPop As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPopInc_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPopInc_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHerExc_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHerExc_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHerExc_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAccion_4 As System.Windows.Forms.Button
    Friend WithEvents panMordor As System.Windows.Forms.Panel
    Friend WithEvents panTopMordor As System.Windows.Forms.Panel
    Friend WithEvents panTopMordorFlecha As System.Windows.Forms.Panel
    Friend WithEvents txtDatos_12 As System.Windows.Forms.TextBox
    Friend WithEvents lblUnis_12 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_12 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_11 As System.Windows.Forms.TextBox
    Friend WithEvents lblUnis_11 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_11 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_0 As System.Windows.Forms.TextBox
    Friend WithEvents lblUnis_0 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_0 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents panTexto As System.Windows.Forms.Panel
    Friend WithEvents txtTexto As System.Windows.Forms.TextBox
    Friend WithEvents btnTextoSi As System.Windows.Forms.Button
    Friend WithEvents NumericUpDown_1 As System.Windows.Forms.NumericUpDown

    Private lasTarifas As clsTarifas, laTarifaActual As clsTarifa
    ''' <summary>
    ''' The DataTables, DataViews and header decorators come in numbered sets with matching suffixes
    ''' 1 to 5.
    ''' </summary>
    Private miTabla_1 As System.Data.DataTable
    Private miTabla_2 As System.Data.DataTable
    Private miTabla_3 As System.Data.DataTable
    Private miTabla_4 As DataTable
    Private miTabla_5 As DataTable
    Private dv_1 As System.Data.DataView
    Private dv_2 As System.Data.DataView
    Private dv_3 As System.Data.DataView
    Private dv_4 As System.Data.DataView
    Private dv_5 As System.Data.DataView
    Private objREnderer_1 As braraZo.clsHeaderDecorator
    Private objREnderer_2 As braraZo.clsHeaderDecorator
    Private objREnderer_3 As braraZo.clsHeaderDecorator
    Private objREnderer_4 As braraZo.clsHeaderDecorator
    Private objREnderer_5 As braraZo.clsHeaderDecorator
    Private sTitulo As String
    Private bSoyNueva As Boolean
    Private bEnEdicion As Boolean
    Private bTarifaModificada As Boolean
    Private bHayExcel As Boolean
    Private PageSettingsImagen As System.Drawing.Printing.PageSettings
    Private sTexto As String
    Private nColuSel As Integer
    Private bMeMeto As Boolean
    Private bCerrarForm As Boolean
    Private bHayCambios As Boolean
    Private elToolTip As System.Windows.Forms.ToolTip
    Private oColorCeldaFija As Color
    ''' <summary>
    ''' Shadows hides any base-class member named CambiaTarifas, so code that holds this form as a
    ''' ctlFormRelleno reference reaches the base member rather than this event.
    ''' </summary>
    Shadows Event CambiaTarifas As CambiaTarifasEventHandler
    Private sIdioma As String

End Class

' Declares a Windows Forms form whose controls are DataGridViews, panels with title and unit
' labels, and menu items, and whose fields hold a clsCapaGrafo pair, two DataTable and DataView
' pairs, the active grid, flags and a save prompt. Its Dispose frees the designer component
' container and then the base form.
Imports System.ComponentModel
Imports funHidro.modRutEmbalMeteo
Imports funHidro.modRutEmbalPropis
Imports funHidro.frmExpo_dg
Imports funHidro.modCarCond40

Imports funGDI.funGDI
Imports funTrasero
Imports funGene
Imports belroNor
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmGrafoPropis
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is still disposed even if disposing the component
        ' container throws.
        Try
            ' The container is released only on an explicit Dispose call, not during finalization,
            ' and is skipped when no designer components were ever added.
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
    ''' WithEvents lets Handles clauses bind to these controls, so assigning a new control to a
    ''' field moves its event handlers with it.
    ''' </summary>
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHerExc_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHerExc_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHerExc_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataGridView_1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView_4 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView_2 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView_3 As System.Windows.Forms.DataGridView
    Friend WithEvents mnuSerieGrafi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panTabla_1 As System.Windows.Forms.Panel
    Friend WithEvents DataGridView_Curvas_1 As System.Windows.Forms.DataGridView
    Friend WithEvents panTitulo_1 As System.Windows.Forms.Panel
    Friend WithEvents lblTitulo_1 As System.Windows.Forms.Label
    Friend WithEvents panTabla_2 As System.Windows.Forms.Panel
    Friend WithEvents DataGridView_Curvas_2 As System.Windows.Forms.DataGridView
    Friend WithEvents panTitulo_2 As System.Windows.Forms.Panel
    Friend WithEvents lblTitulo_2 As System.Windows.Forms.Label
    Friend WithEvents panCurvas As System.Windows.Forms.Panel
    Friend WithEvents panContaminantes As System.Windows.Forms.Panel
    Friend WithEvents panTitulo_3 As System.Windows.Forms.Panel
    Friend WithEvents lblTitulo_3 As System.Windows.Forms.Label
    Friend WithEvents lblUnis_3 As System.Windows.Forms.Label
    Friend WithEvents lblUnis_2 As System.Windows.Forms.Label

    Private fVista As funDeclara.IFormuConVista
    Private _miGrafo As clsCapaGrafo
    Private eseGrafoOri As clsCapaGrafo
    Private sDirBusqueda As String
    Private nPagina As Integer
    ''' <summary>
    ''' Holds a reference to one of the grids rather than its own control, so it is Nothing until a
    ''' grid is assigned.
    ''' </summary>
    Private GridActiva As DataGridView

    Private miTabla_1 As DataTable
    Private dv_1 As DataView

    Private miTabla_2 As DataTable
    Private dv_2 As DataView

    Private bMeMeto As Boolean

    Private bNuevoGrafo As Boolean

    Private sNombreGrafo As String
    Private sEscala As String
    Private sTexto As String

    ''' <summary>
    ''' vbCrLf splits the prompt into two lines, telling the user the information has changed and
    ''' asking whether to save.
    ''' </summary>
    Const sAviso1 As String = "La información ha cambiado." & vbCrLf &
     "¿Guardamos los cambios?"

    Private elToolTip As ToolTip

End Class

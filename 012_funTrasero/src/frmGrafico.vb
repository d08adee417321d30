' Declares the Windows Forms chart window's designer-wired menu items, toolbar buttons, panels and
' picture boxes, together with the private fields that carry its per-instance mouse, drag and
' layout state. It also declares the events the form raises to its owner. The form implements
' IConNombre and IConGrafico and keeps its series source in miProyecto. Every field starts at its
' default (False, 0, Nothing) until the form's code assigns it.
Option Strict Off
Option Explicit On

Imports funGene.funDeclara
Imports Microsoft.Win32

Imports funGene.clsGeneFechas

Imports funGDI.funGradiente
Imports funGDI.funGDI
Imports funGene.ModuloImagen
Imports funGene.funCorrectoras
Imports funGene.funComunes
Imports braraZo.ControlesInFunGDI
Imports funGene.ControlesInFunGene
Imports funSuiteCH.Mensajes
Imports System.Drawing.Drawing2D
Imports braraZo.funClase
Imports braraZo.CtlPanelRelleno
Imports braraZo.CtlBoton
Imports braraZo.funcOpenSave
Imports braraZo.CtlTextBox

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmGrafico
    Inherits System.Windows.Forms.Form
    Implements IConNombre
    Implements IConGrafico

    'Form invalida a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form releases its components even if code in the
        ' Try raises an exception.
        Try
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    ''' <summary>
    ''' WithEvents lets handler methods attach to these items through Handles clauses; the numeric
    ''' suffixes group related menu entries.
    ''' </summary>
    Friend WithEvents mnuVenInd_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVenInd_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVenInd_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuVenInd_4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVenInd_5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAyuMan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAyuAce As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These panels and the picture boxes are declared WithEvents so their mouse and paint events
    ''' can be handled directly.
    ''' </summary>
    Friend WithEvents picResalte As System.Windows.Forms.Panel
    Friend WithEvents imgSp_D As System.Windows.Forms.Panel
    Friend WithEvents imgSp_I As System.Windows.Forms.Panel
    Friend WithEvents picSp_D As System.Windows.Forms.Panel
    Friend WithEvents cmdBoton_2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdBoton_3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents picMapa As System.Windows.Forms.PictureBox
    Friend WithEvents mnuArcExp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuArcConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuArcConfigPag As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuArcConfigImp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSerMov_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSerMov_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSerMov_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSerMov_4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVerGra As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picLeyendaMapa As System.Windows.Forms.Panel
    ''' <summary>
    ''' This title strip uses the braraZo panel type rather than a standard Panel, and its buttons
    ''' and label are also reachable through WithEvents.
    ''' </summary>
    Friend WithEvents picTitulo_1 As braraZo.ctlPanelRelleno
    Friend WithEvents btnTitulo_1 As System.Windows.Forms.Button
    Friend WithEvents lblTitulo_1 As System.Windows.Forms.Label
    Friend WithEvents btnTitulo_2 As System.Windows.Forms.Button
    Friend WithEvents mnuGraPropisX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGraPropisY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picResize_1 As System.Windows.Forms.PictureBox
    Friend WithEvents mnuSerVer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSerVer_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSerVer_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSerVer_3 As System.Windows.Forms.ToolStripMenuItem

#Region "Declaraciones"
    ''' <summary>
    ''' Public, so code outside the form can read or replace this series object directly.
    ''' </summary>
    Public miSerieCopia As clsRepresentaSerie

    Private nID As Integer
    Private sNombre As String

    ''' <summary>
    ''' Protected, so forms derived from this one can reach the series provider; it stays Nothing
    ''' until it is assigned.
    ''' </summary>
    Protected miProyecto As IConSeries

#End Region

#Region "Declaraciones 2"

    Private bMeMeto As Boolean
    '
    Private moviendo As Boolean
    Private bSiDibujo As Boolean
    ''' <summary>
    ''' Both points start at (0, 0) until the mouse handling code assigns them.
    ''' </summary>
    Private pPunto1 As Point
    Private pPunto2 As Point
    Private bTracking As Boolean
    Private bDobleClick As Boolean
    '
    '
    Private oGrafico As funGDI.clsGrafico

    ''' <summary>
    ''' The array is declared without bounds, so it is Nothing until it is given a size; Dim at
    ''' class level makes these fields private.
    ''' </summary>
    Dim aMapex() As funGraficos.vMapExtent
    Dim numExt As Integer
    Dim nOpcion As Integer
    Dim bRedim As Boolean
    Dim bMuevePanta As Boolean
    Dim nRatonX As Integer
    Dim nRatonY As Integer
    Dim nFormuX As Integer
    Dim nFormuY As Integer
    Dim eY As Integer

    ''--- impresión

    Private PageSettingsImagen As System.Drawing.Printing.PageSettings

    ''' <summary>
    ''' These two fields hold a Panel and a PictureBox by reference, and they are Nothing until
    ''' assigned.
    ''' </summary>
    Private objIzq As Panel
    Private objDer As PictureBox



    'Controlar la visibilidad de la leyenda/resto del grafico

    Private Const tMinWidth As Integer = 125

#End Region

#Region "Eventos"

    ''' <summary>
    ''' These events are raised with RaiseEvent using the named handler delegate types; raising one
    ''' that has no subscribers does nothing.
    ''' </summary>
    Public Event CambioEnGrafico As CambioEnGraficoEventHandler
    Public Event ImportarSeries As ImportarSeriesEventHandler
    Public Event meCierro As meCierroEventHandler


    Public Event muestraAyuda As muestraAyudaEventHandler
    Public Event dibujaSeriePersonal As dibujaSeriePersonalEventHandler


#End Region

End Class

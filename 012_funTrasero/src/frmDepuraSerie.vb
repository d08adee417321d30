' Defines part of a Windows Forms window, implementing funGene.funDeclara.IConNombre and
' funDeclara.IConGrafico, that declares its child controls and private working state. Its fields
' hold menu items, toolbar buttons, panels and input controls, along with a funGDI.clsGrafico
' drawing object, an array of map extents, mouse coordinates and printing page settings. The
' Dispose override and two public events round out the declarations, while the handlers that use
' these fields live in the other parts of the partial class. Option Strict Off permits late
' binding and implicit narrowing conversions anywhere in this file.
Option Strict Off
Option Explicit On

Imports System.Drawing

Imports funTrasero.funGlobales
Imports funTrasero.clsGlobalesBasico
Imports funTrasero.funcionesModelo95

Imports funGDI
Imports funGDI.funConstantes

Imports funGDI.funConstantesGraficos

Imports funGraficos.Compartidos

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDepuraSerie
    Inherits System.Windows.Forms.Form
    Implements funGene.funDeclara.IConNombre, funDeclara.IConGrafico

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try block is empty, so only the Finally matters: MyBase.Dispose runs on every call,
        ' whether disposing is True or False.
        Try
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Every control field is declared WithEvents, so methods with Handles clauses in other parts
    ''' of the class bind to whichever instance the field currently holds; assigning a new control
    ''' moves those handlers to it.
    ''' </summary>
    Friend WithEvents mnuArcExp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuArcConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuArcConfigPag As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuArcConfigImp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSerMov_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSerMov_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSerMov_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSerMov_4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVerGra As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGraEje2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picLeyendaMapa As System.Windows.Forms.Panel
    Friend WithEvents picTitulo_1 As braraZo.ctlPanelRelleno
    Friend WithEvents btnTitulo_1 As System.Windows.Forms.Button
    Friend WithEvents lblTitulo_1 As System.Windows.Forms.Label
    Friend WithEvents btnTitulo_2 As System.Windows.Forms.Button
    Friend WithEvents mnuGraPropisX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGraPropisY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picResize_1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Toolbar buttons are ToolStripButton rather than Button, so their Click events come from the
    ''' ToolStrip that hosts them.
    ''' </summary>
    Friend WithEvents cmdBoton_4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents picPuntos As System.Windows.Forms.Panel
    Friend WithEvents imgPuntos As System.Windows.Forms.Panel
    Friend WithEvents lblPuntos As System.Windows.Forms.Label
    Friend WithEvents chkPuntos As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The numbered suffixes on cmdOK_10, cmdOK_11 and cmdOK_21 are separate fields, not a control
    ''' array, so each one needs its own handler or Handles entry.
    ''' </summary>
    Friend WithEvents cmdOK_10 As System.Windows.Forms.Button
    Friend WithEvents cmdOK_11 As System.Windows.Forms.Button
    Friend WithEvents mnuDat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDat_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDat_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHerExc_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdBoton_7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents picParametros As System.Windows.Forms.Panel
    Friend WithEvents picTitulo_2 As braraZo.ctlPanelRelleno
    Friend WithEvents btnTitulo_12 As System.Windows.Forms.Button
    Friend WithEvents lblTitulo_2 As System.Windows.Forms.Label
    Friend WithEvents btnTitulo_11 As System.Windows.Forms.Button
    Friend WithEvents panPar As System.Windows.Forms.Panel
    Friend WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblDatos_1 As System.Windows.Forms.Label
    Friend WithEvents mnuVerPar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdBoton_8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuHerFijar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHerSimula As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdOK_21 As System.Windows.Forms.Button
    Friend WithEvents mnuArcSal_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuArcSal_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkDatos As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' As a Public field, any code holding the form can read or replace this reference directly,
    ''' with no property to validate the assignment.
    ''' </summary>
    Public miSerieCopia As clsRepresentaSerie

    Private nID As Integer
    Private sNombre As String

    '*return true if graph is containing something ptc return bHayAlgo
    '*possible maximum amount of variables used
    Private nVarMax As Integer
    '*array to store fields which will be represented
    Private aCampoR() As Integer

    '*project in which belongs window

    '*acceso a clsGrafico

    '*acceso a ventana de Notas

    Private bMeMeto As Boolean
    ''' <summary>
    ''' Like every Boolean field here, this starts as False when the form is created, so handlers
    ''' that test it see False until code sets it.
    ''' </summary>
    Private moviendo As Boolean
    Private bSiDibujo As Boolean

    '*punto in which is set
    Private pPunto1 As System.Drawing.Point
    '*punto in which is set
    Private pPunto2 As System.Drawing.Point
    ''' <summary>
    ''' Fields of value types such as Point and Integer start at their zero defaults, and array
    ''' fields start as Nothing until they are sized with ReDim.
    ''' </summary>
    Private bTracking As Boolean
    Private bDobleClick As Boolean


    '*el gráfico en memoria
    Private oGrafico As funGDI.clsGrafico
    '*array de mapextent
    Private aMapex() As funGraficos.vMapExtent
    Private numExt As Integer
    '*opcion de movimiento 0-nada 1-maxextent 2-zoomchessie 3-zoomrato 4-zommmas 5-zoommenos
    Private nOpcion As Integer
    Private sTexto As String
    Private bRedim As Boolean
    Private bMuevePanta As Boolean
    ''' <summary>
    ''' The single As clause applies to all four names, so nRatonX, nRatonY, nFormuX and nFormuY are
    ''' each Integer and each start at 0.
    ''' </summary>
    Private nRatonX, nRatonY, nFormuX, nFormuY As Integer

    '*stores the pagesettings to be used in VISUALIMPRIMIR
    Private PageSettingsImagen As System.Drawing.Printing.PageSettings
    '*...and in PRINT FROM VIEW/BMP
    Private eY As Integer

    '--> Nuevo sistema de pestañas. 19/01/2005
    Private objIzq As System.Windows.Forms.Panel
    Private objDer As System.Windows.Forms.PictureBox


    '-> Mostrar u ocultar todo menos el gráfico de las series

    Private bHayExcel As Boolean


    ''' <summary>
    ''' A Const is fixed when the code is compiled, so changing this limit means editing the value
    ''' here and rebuilding.
    ''' </summary>
    Private Const tMinWidth As Integer = 125

    ''' <summary>
    ''' Raising this event with RaiseEvent does nothing when no handler has subscribed, so the form
    ''' does not depend on a listener being attached.
    ''' </summary>
    Public Event MuestraAyuda As MuestraAyudaEventHandler

    ''' <summary>
    ''' Callers subscribe through AddHandler or through a WithEvents reference to the form, and the
    ''' delegate type MeCierroEventHandler fixes the handler signature they must match.
    ''' </summary>
    Public Event MeCierro As MeCierroEventHandler

    '*Evento MuestraAyuda

    '*Evento MeCierro
End Class

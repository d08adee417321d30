Imports System.Data.OleDb
Partial Public Class frmTablaPresas
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shared, so every instance of this form reads and writes the same slot. It starts as Nothing
    ''' until some code assigns an instance.
    ''' </summary>
    Private Shared ChildInstance As frmTablaPresas = Nothing ' Creo esta variable para declarar la instancia del formulario

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents ComboBox_2 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDatos_5 As System.Windows.Forms.TextBox
    Friend WithEvents txtDatos_6 As System.Windows.Forms.TextBox
    Friend WithEvents lblDatos_0 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label

    '#---------------------------------------------------------------------------------------------------------------
    '# Declara las variables para abrir la conexión y enlazarla con un DataGrid ----------------
    '#----------------------------------------------------------------------------------------------------------------

    Private wTablaPresas As DataTable
    ''' <summary>
    ''' Created with no connection string and closed. It must be configured and opened, or handed to
    ''' an adapter that opens it, before any query runs.
    ''' </summary>
    Private conn As New OleDbConnection
    ''' <summary>
    ''' Stays Nothing until an adapter is built, so Fill or Update calls must come after that point.
    ''' </summary>
    Private da As OleDbDataAdapter = Nothing
    ''' <summary>
    ''' The command builder derives INSERT, UPDATE and DELETE from the adapter's SELECT. That SELECT
    ''' must return a primary key or unique column, or Update fails for changed and deleted rows.
    ''' </summary>
    Private cb As OleDbCommandBuilder
    ''' <summary>
    ''' Holds the current row position for controls bound to the same source. Moving it moves every
    ''' bound text box together with the grid.
    ''' </summary>
    Private enlaceBase As BindingManagerBase
    Private sTablaPresas As String

    ''' <summary>
    ''' Dynamic array; it is Nothing until sized with ReDim, so length checks must test for Nothing
    ''' first.
    ''' </summary>
    Public aPresas() As Integer
    ''' <summary>
    ''' An upper bound of 4 gives five slots, 0 to 4. The element controls declared above are
    ''' numbered 1 to 4.
    ''' </summary>
    Private aTxtEle(4) As TextBox, aBtnEle(4) As braraZo.ctlBotonBouncingHover
    ''' <summary>
    ''' All of these are Nothing until sized. Reading an element before ReDim throws.
    ''' </summary>
    Private aTodas() As String, aTablas() As String, aOrden() As String, aBusca() As String, aItem() As String

    ''' <summary>
    ''' sWhere starts as an empty string, so calls like Length or Trim on it do not throw before it
    ''' is first set. sMarco and sCombo start as Nothing and do not share that guarantee.
    ''' </summary>
    Private sMarco As String, sCombo As String, sWhere As String = ""
    Private bTiToma As Boolean, bMapExt As Boolean, bCombo As Boolean

    Private bManual As Boolean = False
    Private nTabla As Integer, numLin As Integer

    ''' <summary>
    ''' Field initialisers run before the constructor body, so this object already exists when
    ''' InitializeComponent runs.
    ''' </summary>
    Private miCambioCoor As New funGene.clsCoordena(9)
    Private bMeMeto As Boolean

    Private _MargenVista As Int32 = 0 'Para no ir comprobando todo el rato si la vista tiene marcos, lo hac0e alguna vez y lo memorizo.
    Private _miFormularioVista As brimeTec.clsVista
    ''' <summary>
    ''' Filled only by the constructor, after InitializeComponent.
    ''' </summary>
    Private W_CUE As DataTable = Nothing

    '#----------------------------------------------------------------------------------------------------------------
    '# Para las fotos
    '#----------------------------------------------------------------------------------------------------------------
    Private sDirDocumB As String
    Private nCodiCuen As Integer
    Private ext_Nombre As String
    Private ext_IDEAcuifero As Integer

    '# Esta variable almacebna el estado del formulario. de modo que cuando está a TRUE
    '# es porque se ha pinchado sobre cualquier parte del cuadro y se está moviendo o no
    '# soltamos el botón y at.
    Private bMuevePanta As Boolean

    '# Variables que almacenan la posición del ratón cuando se va a mover con el mouse
    '# siempre desde el grupBox donde esté cada control y en función de donde hagamos mousedown
    Private nRatonX As Integer
    Private nRatonY As Integer
    Private nFormuX As Integer
    Private nFormuY As Integer
    '#
    Public Event CambioEnCombo As CambioEnComboEventHandler
    Public Event CambioEnTabla As CambioEnTablaEventHandler
    Public Event BotonPulsado As BotonPulsadoEventHandler

    ''' <summary>
    ''' Raised so the map can redraw right after photos change, without waiting for another data
    ''' change.
    ''' </summary>
    Public Event RefrescaVista As RefrescaVistaEventHandler '#Añadido para que aparezcan las fotos nada mas añadirlas

    ''' <summary>
    ''' The view is stored before InitializeComponent, so any handler fired while the designer code
    ''' builds the controls already sees it. W_CUE is assigned only afterwards and is still Nothing
    ''' during that phase. The caller may also pass Nothing for either argument; nothing here checks
    ''' them.
    ''' </summary>
    Public Sub New(ByVal oVista As brimeTec.clsVista, ByVal TablaCuencas As DataTable)
        _miFormularioVista = oVista
        InitializeComponent()
        W_CUE = TablaCuencas
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing when the designer created no container-owned components. Skipping
        ' it only in that case still lets MyBase.Dispose run on every path, including the
        ' finaliser path where disposing is False.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class

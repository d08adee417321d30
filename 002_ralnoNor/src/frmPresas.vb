' Declares the design-time half of a Windows Forms form: its disposal override, the controls it
' hosts, and the private state and public events that the rest of the partial class works with.
' Dispose frees the components container and then always passes control to the base Form. The
' controls are WithEvents fields, so Handles clauses anywhere in the partial class can bind to
' their events. Alongside them sit fields for database-bound data (a DataTable, a
' BindingManagerBase and an OleDbDataAdapter), two Date values, integer pairs, string arrays and
' three events the form can raise.
Imports funGeneral
Imports funGeneral.varGeneral
Imports funGeneral.modgeneral
Imports braraZo
Imports funGeneral.clsGrafo
Imports funGeneral.funPath
Imports funTrasero
Imports funGDI
Imports funGDI.basGDI
Imports funHidro
Imports funHidro.Circulacion
Imports System.Data
Imports System.Data.OleDb
Imports funFormularios.frmMDI
Imports brimeTec
Imports System.Drawing.Drawing2D.LineCap

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPresas
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base Form's cleanup run even if disposing the container
        ' throws, so window handles and base resources are still released.
        Try
            ' When disposing is False, Dispose was reached from finalization, and managed objects
            ' such as the container must not be touched then. The Nothing test covers a form whose
            ' designer never allocated a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs whether or not the branch above was taken, so both the explicit Dispose
            ' path and the finalizer path reach the base class.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CtlPanelRelleno2 As braraZo.ctlPanelRelleno
    Friend WithEvents CtlBotonBouncingHover4 As braraZo.ctlBotonBouncingHover
    Friend WithEvents CtlBotonBouncingHover3 As braraZo.ctlBotonBouncingHover
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CtlBotonBouncingHover2 As braraZo.ctlBotonBouncingHover
    Friend WithEvents CtlBotonBouncingHover1 As braraZo.ctlBotonBouncingHover
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Radio buttons exclude one another only within the same parent container. Which of optDatos_0
    ''' to optDatos_3 act as one group therefore depends on the GroupBox each one is placed in.
    ''' </summary>
    Friend WithEvents optDatos_3 As System.Windows.Forms.RadioButton
    Friend WithEvents optDatos_2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents optDatos_1 As System.Windows.Forms.RadioButton
    Friend WithEvents optDatos_0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A single ToolTip component can hold hint text for any number of the form's controls.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CtlBotonBouncingHover5 As braraZo.ctlBotonBouncingHover
    Friend WithEvents CtlBotonBouncingHover6 As braraZo.ctlBotonBouncingHover
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Unlike the other txtDatos_ fields, which are Labels, this one is a TextBox, so it is the
    ''' only one of them the user can type into.
    ''' </summary>
    Friend WithEvents txtDatos_29 As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents CtlPanelRelleno4 As braraZo.ctlPanelRelleno
    Friend WithEvents BAceptar_0 As System.Windows.Forms.Button
    Friend WithEvents BAceptar_1 As System.Windows.Forms.Button
    Friend WithEvents picTitulo_1 As System.Windows.Forms.Panel
    Friend WithEvents lblTitulo_1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtEle_1 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFecha_2 As System.Windows.Forms.Label
    Friend WithEvents lblFecha_1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each picker's Value is a Date, the same type as the two Date fields below.
    ''' </summary>
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents CtlBotonBouncingHover7 As braraZo.ctlBotonBouncingHover
    ''' <summary>
    ''' DataGrid is the older Windows Forms grid. It shows rows from whatever is assigned as its
    ''' DataSource and shares currency with other controls bound to the same source.
    ''' </summary>
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' Despite the txt prefix, these are Labels. The user cannot edit them, and their Text changes
    ''' only through code or data binding.
    ''' </summary>
    Friend WithEvents txtDatos_0 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_5 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_1 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_27 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_6 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_26 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_10 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_8 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_9 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_7 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_12 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_11 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_28 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_24 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_23 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_25 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_14 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_13 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_15 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_22 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_16 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_21 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CtlBotonBouncingHover8 As braraZo.ctlBotonBouncingHover
    Friend WithEvents CtlPanelRelleno1 As braraZo.ctlPanelRelleno
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' optFase_0 to optFase_4 make up five radio options.
    ''' </summary>
    Friend WithEvents optFase_0 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblTitulo_2 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents optFase_1 As System.Windows.Forms.RadioButton
    Friend WithEvents optFase_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optFase_3 As System.Windows.Forms.RadioButton
    Friend WithEvents optFase_4 As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Holds rows in memory, detached from the database connection, until an adapter fills it or
    ''' writes it back.
    ''' </summary>
    Private wTablaPresas As DataTable
    ''' <summary>
    ''' A BindingManagerBase tracks the current position shared by every control bound to one data
    ''' source. Moving its Position moves all of those controls together.
    ''' </summary>
    Private enlaceBase As BindingManagerBase
    ''' <summary>
    ''' An OleDbDataAdapter fills DataTables through its select command and sends row changes back
    ''' through its insert, update and delete commands.
    ''' </summary>
    Private da As OleDbDataAdapter
    Private miPresa As funPresas.vPresa
    Private fIni_Presas As Date
    Private fFin_Presas As Date
    Private _miFormularioVista As brimeTec.clsVista
    Private _miCapaAux As brimetec.clsCapaShape
    Private nTabla As Integer
    Private numLin As Integer
    Private bMeMeto As Boolean
    ''' <summary>
    ''' These arrays are declared without bounds, so they stay Nothing until something ReDims or
    ''' assigns them. Indexing into one earlier throws NullReferenceException.
    ''' </summary>
    Private aTablas() As String
    Private aOrden() As String
    Private aBusca() As String
    Private aItem() As String
    Private sMarco As String
    Private bMapExt As Boolean
    Private sNombreTabla As String
    Private bMuevePanta As Boolean
    ''' <summary>
    ''' As fields, these four integers keep their values between event handler calls, whereas locals
    ''' would be reset on each call.
    ''' </summary>
    Private nRatonX As Integer
    Private nRatonY As Integer
    Private nFormuX As Integer
    Private nFormuY As Integer
    ''' <summary>
    ''' The delegate types for these events are declared outside this form. RaiseEvent on an event
    ''' with no subscribed handlers does nothing and raises no error.
    ''' </summary>
    Public Event TengoUnSapo As TengoUnSapoEventHandler
    Public Event BotonPulsado As BotonPulsadoEventHandler
    Public Event CambioEnTabla As CambioEnTablaEventHandler
End Class

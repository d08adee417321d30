' Declares the designer half of a Windows Forms form: a Dispose override, the controls the form
' holds, and the private state shared by the rest of the partial class. The WithEvents control
' fields let handler methods elsewhere in the class attach with Handles clauses. The state fields
' hold a clsCapaGrafo, a clsGrafoEleArco, two clsGrafoEle elements, text-display settings, node
' indexes and several DataTables with one DataView. Every reference field starts as Nothing until
' other code assigns it.
Imports belroNor.leerArchivos
Imports System.Data.SqlClient
Imports funGDI.funGDI
Imports braraZo
Imports funTrasero
Imports funGrafoMuni.funGrafoMuni
Imports funSuiteCH.funSuiteCH
Imports funHidro.funHidro
Imports funGene.funGene
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmProEleArco_2
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only when Dispose is called from code, not from the finalizer, so only
        ' then are managed components released. components stays Nothing if the designer created
        ' nothing that needs it, so the check prevents a NullReferenceException.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases, so the form's window handle and child controls are
        ' still released when disposing is False or components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These fields are assigned in InitializeComponent, so they are Nothing until it has run.
    ''' Accessing them earlier, for example from a field initializer, would fail.
    ''' </summary>
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents btnEdit_2 As System.Windows.Forms.Button
    Friend WithEvents lblBool_2 As System.Windows.Forms.Label
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents btnEdit_1 As System.Windows.Forms.Button
    Friend WithEvents lblBool_1 As System.Windows.Forms.Label
    Friend WithEvents lblUnis_25 As System.Windows.Forms.Label
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripDropDownButton2 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmnu_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnu_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnu_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents panCurvas As System.Windows.Forms.Panel
    Friend WithEvents chkDatos_2 As System.Windows.Forms.CheckBox
    Friend WithEvents cmbDatos_4 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDatos_3 As System.Windows.Forms.ComboBox
    Friend WithEvents chkDatos_3 As System.Windows.Forms.CheckBox
    Friend WithEvents panPestas As System.Windows.Forms.Panel
    Friend WithEvents optPesta_6 As System.Windows.Forms.RadioButton
    Friend WithEvents optPesta_5 As System.Windows.Forms.RadioButton
    Friend WithEvents optPesta_4 As System.Windows.Forms.RadioButton
    Friend WithEvents optPesta_3 As System.Windows.Forms.RadioButton
    Friend WithEvents optPesta_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optPesta_1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView_4 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents btnEdit_4 As System.Windows.Forms.Button
    Friend WithEvents lblBool_4 As System.Windows.Forms.Label
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents cmdOpe_42 As System.Windows.Forms.Button
    Friend WithEvents cmdOpe_44 As System.Windows.Forms.Button
    Friend WithEvents cmdOpe_43 As System.Windows.Forms.Button
    Friend WithEvents cmdOpe_41 As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView_3 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents btnEdit_3 As System.Windows.Forms.Button
    Friend WithEvents lblBool_3 As System.Windows.Forms.Label
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents cmdOpe_32 As System.Windows.Forms.Button
    Friend WithEvents cmdOpe_34 As System.Windows.Forms.Button
    Friend WithEvents cmdOpe_33 As System.Windows.Forms.Button
    Friend WithEvents cmdOpe_31 As System.Windows.Forms.Button
    Friend WithEvents panTitulo_2 As System.Windows.Forms.Panel
    Friend WithEvents lblTitulo_2 As System.Windows.Forms.Label
    Friend WithEvents panTitulo_1 As System.Windows.Forms.Panel
    Friend WithEvents lblTitulo_1 As System.Windows.Forms.Label
    Friend WithEvents panArranque As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label

    ''' <summary>
    ''' _miGrafo and _miArco start as Nothing. Every method that uses them must run only after they
    ''' have been assigned.
    ''' </summary>
    Private _miGrafo As clsCapaGrafo
    Private _miArco As clsGrafoEleArco
    ''' <summary>
    ''' Both Boolean flags start as False. Until code sets them, the form behaves as having no
    ''' changes and as not read-only.
    ''' </summary>
    Private bHayCambiosEnEle As Boolean
    Private bSoloLectura As Boolean

    ''' <summary>
    ''' The two clsGrafoEle fields are declared on one line and are independent references. Both are
    ''' Nothing until assigned.
    ''' </summary>
    Private eseEleIni As clsGrafoEle, eseEleFin As clsGrafoEle
    ''' <summary>
    ''' A class-level Dim is Private in Visual Basic, so this field and the other Dim fields below
    ''' are only visible inside the class.
    ''' </summary>
    Dim sNombre As String

    Dim bVerTexto As Boolean    'Si hay que mostrar el nombre
    Dim nTXx As Single   'Coordenada x de destino del texto
    Dim nTYy As Single  'Coordenada y de destino del texto
    Dim oAlinea As AlineacionesTexto 'alineacion del texto
    Dim nRotacion As Integer    'Rotacion del texto. Angulo en grados.
    Dim miFuente As Font    'Fuente a utilizar
    Dim miColorF As Color
    Dim nPrior As Integer

    ''' <summary>
    ''' aVar is a dynamic array with no bounds, so it is Nothing until a ReDim or assignment gives
    ''' it a size. Indexing it before then throws.
    ''' </summary>
    Dim aVar() As Single
    Private _material As String, _presion As String

    ''' <summary>
    ''' The node and column integers default to 0. Code must not read 0 as a meaningful value before
    ''' they are set.
    ''' </summary>
    Dim nNodoRel As Integer
    Dim nNodoIni As Integer
    Dim nNodoFin As Integer
    Dim nColumna As Integer
    ''' <summary>
    ''' sExpreBool has no size yet, just like aVar, so it must be sized before any element is read
    ''' or written.
    ''' </summary>
    Dim sExpreBool() As String

    Dim miTablaTarifas As DataTable

    ''' <summary>
    ''' dv_1 is Nothing until created, so sorting or filtering through it requires it to exist
    ''' first.
    ''' </summary>
    Private dv_1 As DataView
    Private miTabla_1 As DataTable, miTabla_2 As DataTable
    Private miTabla_3 As DataTable, miTabla_4 As DataTable

    ''' <summary>
    ''' sTexto is Nothing by default, not an empty string. String methods called on it before it is
    ''' assigned will throw.
    ''' </summary>
    Dim sTexto As String

End Class

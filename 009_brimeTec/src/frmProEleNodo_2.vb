' Declares the controls and private state of a Windows Forms dialog for one node element of a
' graph layer. The state covers references to the layer and the node, change and read-only flags,
' the settings for drawing the node's name, node values, and several data tables with views.
' Because the class is Partial, every declaration of frmProEleNodo_2 shares these members on a
' single form instance.
Imports funGrafo
Imports funGrafoMuni
Imports funTrasero
Imports funGDI
Imports funGDI.funGDI
Imports braraZo

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmProEleNodo_2
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets procedures with Handles clauses receive these controls' events, and
    ''' assigning a new control to a field moves those handlers to it. Friend scope makes each
    ''' control reachable from anywhere in the assembly.
    ''' </summary>
    Friend WithEvents cmdOpe_23 As System.Windows.Forms.Button
    Friend WithEvents cmdOpe_21 As System.Windows.Forms.Button
    Friend WithEvents panTitulo_2 As System.Windows.Forms.Panel
    Friend WithEvents lblTitulo_2 As System.Windows.Forms.Label
    Friend WithEvents panPestas As System.Windows.Forms.Panel
    Friend WithEvents optPesta_6 As System.Windows.Forms.RadioButton
    Friend WithEvents optPesta_5 As System.Windows.Forms.RadioButton
    Friend WithEvents optPesta_4 As System.Windows.Forms.RadioButton
    Friend WithEvents optPesta_3 As System.Windows.Forms.RadioButton
    Friend WithEvents optPesta_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optPesta_1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView_3 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents btnEdit_3 As System.Windows.Forms.Button
    Friend WithEvents lblBool_3 As System.Windows.Forms.Label
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents cmdOpe_32 As System.Windows.Forms.Button
    Friend WithEvents cmdOpe_34 As System.Windows.Forms.Button
    Friend WithEvents cmdOpe_33 As System.Windows.Forms.Button
    Friend WithEvents cmdOpe_31 As System.Windows.Forms.Button
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView_4 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents btnEdit_4 As System.Windows.Forms.Button
    Friend WithEvents lblBool_4 As System.Windows.Forms.Label
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents cmdOpe_42 As System.Windows.Forms.Button
    Friend WithEvents cmdOpe_44 As System.Windows.Forms.Button
    Friend WithEvents cmdOpe_43 As System.Windows.Forms.Button
    Friend WithEvents cmdOpe_41 As System.Windows.Forms.Button
    Friend WithEvents lblUnis_30 As System.Windows.Forms.Label
    Friend WithEvents lblUnis_29 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents panLimiteCal As System.Windows.Forms.Panel
    Friend WithEvents chkDatos_5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDatos_4 As System.Windows.Forms.CheckBox
    Friend WithEvents panArranque As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label

    ''' <summary>
    ''' Both references stay Nothing until assigned, so any code that reads them before then must
    ''' check for Nothing.
    ''' </summary>
    Private _miGrafo As clsCapaGrafo
    Private _miNodo As clsGrafoEleNodo
    ''' <summary>
    ''' Boolean fields start as False, so a new form has no pending changes and is editable until
    ''' one of these flags is set.
    ''' </summary>
    Private bHayCambiosEnEle As Boolean
    Private bSoloLectura As Boolean
    '--------------------
    '-- para poner un Nombre al Nodo
    Private sNombre As String
    ''' <summary>
    ''' Settings for drawing the node's name: visibility, X and Y offsets, alignment, rotation,
    ''' font, color and priority. The numeric fields start at zero, the font at Nothing and the
    ''' color at Color.Empty.
    ''' </summary>
    Private bVerTexto As Boolean
    Private nTXx As Single
    Private nTYy As Single
    Private oAlinea As AlineacionesTexto
    Private nRotacion As Integer
    Private miFuente As System.Drawing.Font
    Private miColorF As System.Drawing.Color
    Private nPrior As Integer
    '-- para Nudo
    Private aVar() As Single
    ''' <summary>
    ''' The material and pressure values are held as text while the elevation is a Single, so any
    ''' arithmetic on the first two needs a conversion.
    ''' </summary>
    Private _material As String
    Private _presion As String
    Private nCota As Single
    '--
    Private nNodoRel As Integer
    ''' <summary>
    ''' Integer fields start at zero until assigned.
    ''' </summary>
    Private nColumna As Integer

    '--- 
    ''' <summary>
    ''' sExpreBool has no bounds either, so it stays Nothing until it is dimensioned or assigned.
    ''' </summary>
    Private sExpreBool() As String

    ''' <summary>
    ''' Each DataView starts as Nothing and shows rows only after it is bound to a table.
    ''' </summary>
    Private miTablaDemandasMes As DataTable
    Private miTablaDemandasDia As DataTable
    Private dv_1 As DataView
    Private dv_2 As DataView
    Private miTablaTarifas As DataTable
    Private dv_21 As DataView
    Private miTabla_1 As DataTable
    Private miTabla_2 As DataTable
    Private miTabla_3 As DataTable
    Private miTabla_4 As DataTable

    ''' <summary>
    ''' A class-level Dim declares a Private field, the same as the Private members above.
    ''' </summary>
    Dim sTexto As String

    ' -- Colores

End Class

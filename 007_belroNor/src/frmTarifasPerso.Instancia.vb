' Sets up a tariff editing form that keeps its own clone of a clsTarifas object and either shows
' its data through meteDatos or clears the form through limpiaFormu, depending on what ficheroLee
' returns. Callers get the form through the shared Instance function, which keeps a single live
' form and reuses it until it is disposed. Establecer_Idioma sets the button captions, the
' tooltips and the title read from resources for the culture in sIdioma. actualizaGrid builds five
' DataTables in one DataSet and binds each grid to its table's DefaultView, so later code fills
' rows through miTabla_1 to miTabla_5 or dv_1 to dv_5.
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports funGene.clsBD
Imports funGene.clsFicheroTexto
Imports funGene.modDeclaraciones
Imports funGene.funDeclara
Imports funGene.funDeta
Imports funGene.funMisce
Imports funGene.clsMensaje

Imports funTrasero.funConver
Imports funTrasero.funTrasero

Imports braraZo.ctlGradientPanel
Imports braraZo.ctlFormRelleno
Imports braraZo.msgBoxPers
Imports braraZo.defDataGridVS.oDataGridView
Imports braraZo.funDocum.clsExcel
Imports braraZo.controlFechaHora
Imports braraZo.ctlFecha

Imports System.Drawing.Drawing2D

Imports System.Resources
Imports System.Threading
Imports System.Globalization

Partial Public Class frmTarifasPerso
    Inherits braraZo.ctlFormRelleno

    Public WithEvents picAceptar As System.Windows.Forms.Panel
    Public WithEvents bbb As System.Windows.Forms.Button
    Public WithEvents BAceptar_0 As System.Windows.Forms.Button
    Public WithEvents BAceptar_1 As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label

#Region "Declaraciones Especiales"
    ''' <summary>
    ''' Holds the one form that Instance hands out, and is replaced only once the form is disposed.
    ''' </summary>
    Private Shared ChildInstance As frmTarifasPerso = Nothing
#End Region
#Region "Eventos"
    Public Event MuestraAyuda As MuestraAyudaEventHandler
#End Region
#Region "Funciones especiales"
    ''' <summary>
    ''' Any exception, including an unknown culture name in sIdioma, skips the remaining steps and
    ''' goes to idiomaError.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Dim resources As ResourceManager = Nothing

        Try
            ' The leading "&" turns the first letter of each caption into an Alt-key mnemonic.
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            elToolTip.SetToolTip(BAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(BAceptar_0, APLI_GENE_ITEM_CANCELAR)

            resources = New ResourceManager(GetType(frmTarifasPerso))
            ' The culture must be set before GetString, because GetString without a culture
            ' argument reads CurrentUICulture. This changes the culture for the whole UI thread,
            ' not only this form.
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sIdioma)

            sTitulo = resources.GetString("titulo")

            elToolTip.SetToolTip(btnAccion_1, "Nueva tarifa")
            elToolTip.SetToolTip(btnAccion_2, "Editar tarifa actual")
            elToolTip.SetToolTip(btnAccion_3, "Duplicar tarifa actual")
            elToolTip.SetToolTip(btnAccion_4, "Eliminar tarifa actual")

            elToolTip.SetToolTip(btnCalendario, "Calendario con festividades")
        Catch ex As Exception
            idiomaError(sIdioma)
        End Try
    End Sub
#End Region
#Region "Propiedades"
    ''' <summary>
    ''' The getter returns the form's internal copy. The setter stores a clone, not the caller's
    ''' object, and so value must not be Nothing.
    ''' </summary>
    Public Property Tarifas() As clsTarifas
        Get
            Return lasTarifas
        End Get
        Set(ByVal value As clsTarifas)
            lasTarifas = value.clonaClase()
            ' When ficheroLee returns False, the form is cleared instead of showing stale data.
            If lasTarifas.ficheroLee() Then
                meteDatos(lasTarifas)
            Else
                limpiaFormu()
            End If
        End Set
    End Property
#End Region
#Region "Constructor"
    ''' <summary>
    ''' Only clones the argument; this constructor calls neither ficheroLee nor meteDatos.
    ''' </summary>
    Public Sub New(ByVal lasTarifas As clsTarifas)
        InitializeComponent()
        Me.lasTarifas = lasTarifas.clonaClase()
    End Sub

    ''' <summary>
    ''' The lasTarifas argument is used only when a new form is created. A live form keeps its
    ''' current data, so callers that need new data on it must set Tarifas.
    ''' </summary>
    Public Shared Function Instance(ByVal lasTarifas As clsTarifas) As frmTarifasPerso
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmTarifasPerso(lasTarifas)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function
#End Region
#Region "Grids"
    ''' <summary>
    ''' Each table is named after its grid's Tag. Every Tag must therefore be set and distinct, or
    ''' the DataSet rejects the duplicate table name.
    ''' </summary>
    Private Sub actualizaGrid()
        Dim miDataSet As New DataSet("MiDataSet")

        miTabla_1 = New DataTable(DataGridView_1.Tag.ToString())
        miTabla_1.Columns.Add(New DataColumn("Num", GetType(Integer)))
        miTabla_1.Columns.Add(New DataColumn("Nombre", GetType(String)))
        miTabla_1.Columns.Add(New DataColumn("Tension_1", GetType(Integer)))
        miTabla_1.Columns.Add(New DataColumn("Tension_2", GetType(Integer)))
        miTabla_1.Columns.Add(New DataColumn("Potencia_1", GetType(Integer)))
        miTabla_1.Columns.Add(New DataColumn("Potencia_2", GetType(Integer)))
        miTabla_1.Columns.Add(New DataColumn("Periodos", GetType(Integer)))
        miTabla_1.Columns.Add(New DataColumn("PotenciaPeriodos", GetType(Boolean)))
        miTabla_1.Columns.Add(New DataColumn("Reactiva", GetType(Boolean)))
        miDataSet.Tables.Add(miTabla_1)
        marcaTendencia_1(DataGridView_1)
        ' The lookup by Tag returns the table added just above, so this view is miTabla_1's
        ' DefaultView.
        dv_1 = miDataSet.Tables(DataGridView_1.Tag.ToString()).DefaultView
        ' Grid 1 is fully read-only and ordered by Num. Grids 2 to 5 allow cell edits but no added
        ' or deleted rows, so their rows come only from code.
        dv_1.AllowDelete = False
        dv_1.AllowEdit = False
        dv_1.AllowNew = False
        dv_1.Sort = "Num"
        DataGridView_1.DataSource = dv_1
        agregarEstiloDataGrid(DataGridView_1)

        miTabla_2 = New DataTable(DataGridView_2.Tag.ToString())
        ' One row per Mes, with Double values for Potencia_1 and Energia_1.
        miTabla_2.Columns.Add(New DataColumn("Mes", GetType(String)))
        miTabla_2.Columns.Add(New DataColumn("Potencia_1", GetType(Double)))
        miTabla_2.Columns.Add(New DataColumn("Energia_1", GetType(Double)))
        miDataSet.Tables.Add(miTabla_2)
        marcaTendencia(DataGridView_2)
        dv_2 = miDataSet.Tables(DataGridView_2.Tag.ToString()).DefaultView
        dv_2.AllowDelete = False
        dv_2.AllowNew = False
        DataGridView_2.DataSource = dv_2
        agregarEstiloDataGrid(DataGridView_2)

        miTabla_3 = New DataTable(DataGridView_3.Tag.ToString())
        ' Num, Desde, Hasta and Coste hold the values for each range, with the three numeric
        ' bounds and cost stored as Single.
        miTabla_3.Columns.Add(New DataColumn("Num", GetType(Integer)))
        miTabla_3.Columns.Add(New DataColumn("Desde", GetType(Single)))
        miTabla_3.Columns.Add(New DataColumn("Hasta", GetType(Single)))
        miTabla_3.Columns.Add(New DataColumn("Coste", GetType(Single)))
        miDataSet.Tables.Add(miTabla_3)
        marcaTendencia(DataGridView_3)
        dv_3 = miDataSet.Tables(DataGridView_3.Tag.ToString()).DefaultView
        dv_3.AllowDelete = False
        dv_3.AllowNew = False
        DataGridView_3.DataSource = dv_3
        agregarEstiloDataGrid(DataGridView_3)

        miTabla_4 = New DataTable(DataGridView_4.Tag.ToString())
        ' After Temporada comes one Boolean column per month abbreviation, January to December,
        ' twelve in all.
        miTabla_4.Columns.Add(New DataColumn("Temporada", GetType(String)))
        miTabla_4.Columns.Add(New DataColumn("En", GetType(Boolean)))
        miTabla_4.Columns.Add(New DataColumn("Fb", GetType(Boolean)))
        miTabla_4.Columns.Add(New DataColumn("Mr", GetType(Boolean)))
        miTabla_4.Columns.Add(New DataColumn("Ab", GetType(Boolean)))
        miTabla_4.Columns.Add(New DataColumn("My", GetType(Boolean)))
        miTabla_4.Columns.Add(New DataColumn("Jn", GetType(Boolean)))
        miTabla_4.Columns.Add(New DataColumn("Jl", GetType(Boolean)))
        miTabla_4.Columns.Add(New DataColumn("Ag", GetType(Boolean)))
        miTabla_4.Columns.Add(New DataColumn("Sp", GetType(Boolean)))
        miTabla_4.Columns.Add(New DataColumn("Oc", GetType(Boolean)))
        miTabla_4.Columns.Add(New DataColumn("Nv", GetType(Boolean)))
        miTabla_4.Columns.Add(New DataColumn("Dc", GetType(Boolean)))
        miDataSet.Tables.Add(miTabla_4)
        marcaTendencia(DataGridView_4)
        dv_4 = miDataSet.Tables(DataGridView_4.Tag.ToString()).DefaultView
        dv_4.AllowDelete = False
        dv_4.AllowNew = False
        DataGridView_4.DataSource = dv_4
        agregarEstiloDataGrid(DataGridView_4)

        miTabla_5 = New DataTable(DataGridView_5.Tag.ToString())
        miTabla_5.Columns.Add(New DataColumn("Tipo", GetType(String)))
        miTabla_5.Columns.Add(New DataColumn("Periodo", GetType(String)))
        ' The hour columns are named "1" to "24". The table then has 27 columns: Tipo, Periodo, 24
        ' hours and Total. Nothing in this method computes Total.
        For nHora As Integer = 1 To 24
            miTabla_5.Columns.Add(New DataColumn(nHora.ToString(), GetType(Boolean)))
        Next
        miTabla_5.Columns.Add(New DataColumn("Total", GetType(Integer)))
        miDataSet.Tables.Add(miTabla_5)
        marcaTendencia(DataGridView_5)
        dv_5 = miDataSet.Tables(DataGridView_5.Tag.ToString()).DefaultView
        dv_5.AllowDelete = False
        dv_5.AllowNew = False
        DataGridView_5.DataSource = dv_5
        agregarEstiloDataGrid(DataGridView_5)
    End Sub
#End Region
End Class

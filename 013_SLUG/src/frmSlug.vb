Imports System.Windows
Imports funGene.clsTiempos
Imports braraZo
Imports funGene
Imports funGDI
Imports funSLUG.clsProyectoSlugTest
Imports funSLUG.clsParaSlug
Imports funSLUG.clsProyectoSlug
Imports funSLUG.clsUtilesSLUG

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSlug
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first, because every WithEvents control field above stays
    ''' Nothing until it does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from the finalizer, and other managed objects
            ' must not be touched then. The container may also be Nothing if the designer created
            ' no components that need it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base form is always disposed, even when disposing the
            ' component container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents picSp_D As System.Windows.Forms.Panel
    Friend WithEvents imgSp_D As System.Windows.Forms.Panel
    Friend WithEvents imgSp_I As System.Windows.Forms.Panel
    Friend WithEvents mnuVerLey As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVerLey_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVerLey_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHerFijar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPop As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPop_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPop_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPop_3 As System.Windows.Forms.ToolStripMenuItem

    Private ProyectoActual As funSLUG.clsProyectoSlugTest
    Dim bMeMeto As Boolean          ' Para los controles en Click
    ''' <summary>
    ''' This starts False and is declared with Dim, which makes it Private at class level.
    ''' </summary>
    Dim bCerrarForm As Boolean = False
    Dim misFormus As ArrayList


    ''' <summary>
    ''' The bound 4 gives five slots, indices 0 to 4, one for each of picPanel_0 through picPanel_4.
    ''' Index 5 would be out of range, so adding a sixth panel needs the bound raised to 5.
    ''' </summary>
    Private apicPanel(4) As funGDI.funGDI.PanelEx

    ''' <summary>
    ''' This starts False, so code that checks it treats the form as having no project until it is
    ''' set.
    ''' </summary>
    Private bHayProyecto As Boolean = False
    Private sNombreOri As String
    Private sTituloVista As String
    ' --------------------------------------------------------
    Private bSimula As Boolean
    ''' <summary>
    ''' This starts True, so auxiliary points are painted unless it is turned off.
    ''' </summary>
    Private bPintarPuntosAux As Boolean = True
    Private moviendo As Boolean
    ''' <summary>
    ''' This starts True, so the legend is shown unless it is turned off.
    ''' </summary>
    Private bVerLeyenda As Boolean = True

#Region "Control de las Ventanitas Flotantes... o no"
    Private objIzq As Panel
#End Region

    ''' <summary>
    ''' This field initializer runs after the base Form constructor and before the body of New, so
    ''' the tooltip exists before InitializeComponent builds the controls.
    ''' </summary>
    Private miGlobo As New braraZo.globoTooltip

    'Ancho de la barra lateral
    ''' <summary>
    ''' These two bound the sidebar width, so the minimum must never exceed the maximum. Here the
    ''' range is 125 to 250, so the widest setting is twice the narrowest.
    ''' </summary>
    Const tMinWidth = 125
    Const tMaxWidth = 250

End Class

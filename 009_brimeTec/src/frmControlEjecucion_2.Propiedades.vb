' Builds and manages a results-monitoring form around a graph layer and a set of arrays supplied
' by the caller. The constructor stores those inputs, creates a view bound to the picMapa canvas
' with the layer added as active, and an XY chart named "Perfil" drawn on picPerfil. Instance
' keeps one live form, creating it only when none exists or the previous one was disposed.
' Establecer_Idioma switches the thread UI culture to sIdioma, loads the title from resources and
' sets fixed tooltips on the action buttons and chkMapa.
Imports System.Globalization
Imports funTrasero
Imports funTrasero.Grafico
Imports System.Threading
Imports funGene
Imports funGene.clsGeneral
Imports funGene.funDeclara
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports belroNor

Partial Public Class frmControlEjecucion_2
    Inherits braraZo.ctlFormRelleno

    Public WithEvents cmdBuscar_2 As System.Windows.Forms.Button
    Public WithEvents lblRotulo_2 As System.Windows.Forms.Label
    Public WithEvents cmdBuscar_1 As System.Windows.Forms.Button
    Public WithEvents lblRotulo_1 As System.Windows.Forms.Label

    ''' <summary>
    ''' Shared across all callers; Instance reuses it until the form is disposed.
    ''' </summary>
    Private Shared ChildInstance As frmControlEjecucion_2 = Nothing

    Dim WithEvents miVista As clsVista

    Private WithEvents miGrafico As clsGrafico

    Private Sub Establecer_Idioma()
        Try

            ' The culture must be set before rm.GetString, which reads the thread's current UI
            ' culture to choose the resource set.
            Dim rm As New Resources.ResourceManager(GetType(frmControlEjecucion_2))
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sIdioma)

            'Text del formulario
            Me.Text = rm.GetString("titulo")

            'Here go ToolTips

            elToolTip.SetToolTip(btnAccion_1, "Iniciar/Reiniciar cálculos")
            elToolTip.SetToolTip(btnAccion_2, "Pausar cálculos")
            elToolTip.SetToolTip(btnAccion_3, "Finalizar cálculos")
            elToolTip.SetToolTip(btnAccion_4, "Mostrar resúmenes diarios/mensuales")
            elToolTip.SetToolTip(btnAccion_5, "Mostrar resumen diario")
            elToolTip.SetToolTip(btnAccion_6, "Siguiente día")
            elToolTip.SetToolTip(chkMapa, "Ver/ocultar monitor de resultados")


        Catch
            ' Any exception, including an unrecognised culture name passed to CultureInfo, is
            ' reported through idiomaError with the language code.
            idiomaError(sIdioma)
        End Try
    End Sub


#Region "Miembros públicos"

    Public Event MeHeCerrado As MeHeCerradoEventHandler
    Public Event MostrarTablas As MostrarTablasEventHandler
    Public Event MostrarTablasMinu As MostrarTablasMinuEventHandler

    ''' <summary>
    ''' Returns the same layer object the constructor received and added to the view.
    ''' </summary>
    Public ReadOnly Property ElGrafo() As clsCapaGrafo
        Get
            Return eseGrafoOriginal
        End Get
    End Property

    Public ReadOnly Property LasTablas() As clsGrafoSalida
        Get
            Return misTablas
        End Get
    End Property

    Public ReadOnly Property LasTablasMinuto() As clsGrafoSalida
        Get
            Return misTablasMin
        End Get
    End Property

    ''' <summary>
    ''' Stores the caller's list reference, so changes made through either side are shared.
    ''' </summary>
    Public Property ListaHitos() As List(Of funDeclara.vHitoTempo)
        Get
            Return _laListaHitos
        End Get
        Set(ByVal value As List(Of funDeclara.vHitoTempo))
            _laListaHitos = value
        End Set
    End Property


    Public ReadOnly Property Vista() As clsVista
        Get
            Return miVista
        End Get
    End Property


    Public Sub New(ByVal eseGrafo As clsCapaGrafo, ByVal NTS As Integer, ByVal NCON As Integer, ByVal APORT(,) As Single, ByVal TIPAPO() As Byte, ByVal COTA() As Single, ByVal ARCORES As Integer, ByVal RESARCO() As Integer, ByVal PRESION() As Single)
        ' Esta llamada es exigida por el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        eseGrafoOriginal = eseGrafo

        Me.NTS = NTS
        Me.NCON = NCON
        Me.APORT = APORT
        Me.TIPAPO = TIPAPO
        Me.COTA = COTA
        Me.ARCORES = ARCORES
        Me.RESARCO = RESARCO
        Me.PRESION = PRESION


        ' The view's project is created from the executing assembly.
        miVista = New clsVista(New clsProyectoMisSapos(Reflection.Assembly.GetExecutingAssembly))
        miVista.Nombre = eseGrafoOriginal.Nombre

        ElProyecto = miVista.MiProyecto
        ' The layer is marked active before being added to the view.
        eseGrafoOriginal.Activa = True
        miVista.Add(eseGrafoOriginal)

        miVista.Lienzo = picMapa

        miGrafico = New clsGrafico
        miGrafico.TipoDeSeries = Tipo_Serie.XY
        miGrafico.Nombre = "Perfil"
        miGrafico.Lienzo = picPerfil

    End Sub

    Public Shared Function Instance(ByVal eseGrafo As clsCapaGrafo, ByVal NTS As Integer, ByVal NCON As Integer, ByVal APORT(,) As Single, ByVal TIPAPO() As Byte, ByVal COTA() As Single, ByVal ARCORES As Integer, ByVal RESARCO() As Integer, ByVal PRESION() As Single) As frmControlEjecucion_2
        ' When an undisposed form already exists, the arguments of this call are ignored and the
        ' existing form keeps its original data.
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmControlEjecucion_2(eseGrafo, NTS, NCON, APORT, TIPAPO, COTA, ARCORES, RESARCO, PRESION)
        End If
        ' Raises the form whether it was just created or reused.
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function


#End Region
End Class

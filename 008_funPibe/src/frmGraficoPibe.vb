' A Windows Forms editor for a chart object passed to the constructor: the form holds that chart,
' binds the chart's drawing surface to the picMapa picture box and redraws it into an off-screen
' bitmap that is then placed on the picture box. The IConGrafico members (ElGrafico, generaImagen,
' refrescar) let callers redraw or export the chart through an interface, while IConNombre gives
' the form an identifier and a name. Setting ElGrafico or Interpretacion runs cambiaGrafico or
' cambiaInterpreta, so replacing either object also updates the form. Redraws are gated by the
' bSiDibujo flag, which dibujar clears while it works and sets again when it finishes.
Imports funGene.funDeclara
Imports funGene.FuGrafica
Imports funGene.funExtiende
Imports funGDI.funGDI
Imports funTrasero.funDeclara
Imports funTrasero.clsGeoMapa
Imports braraZo.braraZo
Imports funSuiteCH.clsBatiGrafico

Partial Public Class frmGraficoPibe
    Inherits System.Windows.Forms.Form
    Implements funGene.funDeclara.IConNombre, funTrasero.funDeclara.IConGrafico

    'CLASE PARA EDITAR UN GRÁFICO QUE ESTÉ DERERMINADO A PRIORI
    '   LO QUE SE HACE ES MODIFICAR LAS PROPIEDADES DEL GRÁFICO
    '

    Friend WithEvents txtDatos_12 As System.Windows.Forms.TextBox
    Friend WithEvents btnAbajo_13 As System.Windows.Forms.Button
    Friend WithEvents btnArriba_13 As System.Windows.Forms.Button
    Friend WithEvents btnAbajo_12 As System.Windows.Forms.Button
    Friend WithEvents txtInc_13 As System.Windows.Forms.TextBox
    Friend WithEvents btnArriba_12 As System.Windows.Forms.Button
    Friend WithEvents lblInc_13 As System.Windows.Forms.Label
    Friend WithEvents txtInc_12 As System.Windows.Forms.TextBox
    Friend WithEvents lblInc_12 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_12 As System.Windows.Forms.Label
    Public WithEvents lblUnis_13 As System.Windows.Forms.Label
    Public WithEvents lblUnis_12 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_13 As System.Windows.Forms.Label
    Friend WithEvents pan_14 As System.Windows.Forms.Panel
    Public WithEvents lblUnis_15 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_15 As System.Windows.Forms.TextBox
    Friend WithEvents txtDatos_14 As System.Windows.Forms.TextBox
    Friend WithEvents btnAbajo_15 As System.Windows.Forms.Button
    Friend WithEvents btnArriba_15 As System.Windows.Forms.Button
    Friend WithEvents btnAbajo_14 As System.Windows.Forms.Button
    Friend WithEvents txtInc_15 As System.Windows.Forms.TextBox
    Friend WithEvents btnArriba_14 As System.Windows.Forms.Button
    Friend WithEvents lblInc_15 As System.Windows.Forms.Label
    Friend WithEvents txtInc_14 As System.Windows.Forms.TextBox
    Friend WithEvents lblInc_14 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_15 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_14 As System.Windows.Forms.Label
    Friend WithEvents panInfo_14 As System.Windows.Forms.Panel

    Private Shared ChildInstance As frmGraficoPibe = Nothing 'Declare local instance of form
    ''' <summary>
    ''' Declared WithEvents so this form can handle events raised by the chart it edits; it is
    ''' replaced through ElGrafico.
    ''' </summary>
    Protected WithEvents miGrafico As funTrasero.clsGrafico

    Private miSerieCopia As funTrasero.clsRepresentaSerie = Nothing
    Private bHayAlgo As Boolean = False
    Private nID As Integer
    Private sNombre As String

    Private WithEvents fNotas As braraZo.frmNotas
    ''' <summary>
    ''' Starts as an empty string, so NotasInterpreta returns "" rather than Nothing until it is
    ''' assigned.
    ''' </summary>
    Private sNotasInterpreta As String = ""

    Private esaInterpreta As clsInterpreta


    Public Event MuestraAyuda As MuestraAyudaEventHandler
    Public Event MuestraNotasInterpretacion As MuestraNotasInterpretacionEventHandler
    Public Event MeCierro As MeCierroEventHandler
    Public Property NotasInterpreta() As String
        Get
            Return sNotasInterpreta
        End Get
        Set(ByVal value As String)
            sNotasInterpreta = value
        End Set
    End Property

    Public Property Interpretacion() As clsInterpreta
        Get
            Return esaInterpreta
        End Get
        Set(ByVal value As clsInterpreta)
            esaInterpreta = value
            ' The new object is stored first, so cambiaInterpreta works with the new
            ' interpretation.
            cambiaInterpreta()
        End Set
    End Property


    ''' <summary>
    ''' InitializeComponent must run first because picMapa is created there; otherwise the chart's
    ''' Lienzo would be set to Nothing. The interpretation goes straight into the field, so
    ''' cambiaInterpreta does not run here, unlike when the Interpretacion property is set.
    ''' </summary>
    Public Sub New(ByVal _Grafico As funTrasero.clsGrafico, ByVal bMuestroAyuda As Boolean, ByVal Interpretacion As clsInterpreta)

        InitializeComponent() 'Traemos lo que se ha desigado en el _Designer
        miGrafico = _Grafico
        esaInterpreta = Interpretacion
        miGrafico.Lienzo = picMapa

        activaMenuAyuda(bMuestroAyuda)

        Dim i As Integer
        ' aIncr has 16 slots (0 to 15), and each starts with an increment of 10.
        For i = 0 To aIncr.GetUpperBound(0)
            aIncr(i) = 10
        Next

    End Sub

#Region "Eventos Internos"


    Public Event CambioEnGrafico As CambioEnGraficoEventHandler
    Public Event CambioEnInterpreta As CambioEnInterpretaEventHandler
    Public Property HayAlgo() As Boolean
        Get
            Return bHayAlgo
        End Get
        Set(ByVal value As Boolean)
            bHayAlgo = value
        End Set
    End Property

    Public Property ElGrafico() As funTrasero.clsGrafico Implements funTrasero.funDeclara.IConGrafico.ElGrafico
        Get
            Return miGrafico
        End Get
        Set(ByVal value As funTrasero.clsGrafico)

            miGrafico = value
            ' Runs after the field is replaced, so the form is rebuilt from the new chart.
            cambiaGrafico()
        End Set
    End Property

    Public Property IDE() As Integer Implements funGene.funDeclara.IConNombre.IDE
        Get
            Return nID
        End Get
        Set(ByVal value As Integer)
            nID = value
        End Set
    End Property

    Public Property Nombre() As String Implements funGene.funDeclara.IConNombre.Nombre
        Get
            Return sNombre
        End Get
        Set(ByVal value As String)
            sNombre = value
        End Set
    End Property


    Public Event EjecutarOptimizacion As EjecutarOptimizacionEventHandler


#End Region

#Region "Funciones de Dibujo"
    ''' <summary>
    ''' In VB a bound of 15 gives 16 elements, indexed 0 to 15.
    ''' </summary>
    Private aIncr(15) As Int32
    Private oControlTexto(15) As TextBox

    'sub dibuja. Esta la ha creado para poder dibujar el gráfico desde que le llaman, sin tener que
    'ejecutar el formulario.
    Public Function dibuja(ByVal G As Graphics, ByVal nAncho As Single, ByVal nAlto As Single) As Boolean

        ' Draws onto the caller's Graphics at the given size, without going through picMapa or a
        ' bitmap, so it works while the form is not shown. The extra elements are added only when
        ' bVerResto is set.
        miGrafico.dibuja(G, nAncho, nAlto)

        If bVerResto Then dibujarResto(G)

    End Function


    Private bHayQueDibujar As Boolean = False

    Public Function dibujar(ByVal bRedibujaVista As Boolean, _
                            ByVal bRedibujaEleGr As Boolean, _
                            Optional ByVal bMeCuelo As Boolean = False, _
                            Optional ByVal bResalte As Boolean = True) As Boolean

        'Lo ponemos así, pues el dibuja del grafico puede ser mucho más general...

        Dim oLaImagen As Bitmap
        Dim G As Graphics
        Dim miCursor As System.Windows.Forms.Cursor = Me.Cursor
        ' bMeCuelo forces a redraw even when the flag has been cleared.
        If bMeCuelo Then bSiDibujo = True  'Esto es para fuercitas en ftpe

        ' Skips drawing when the picture box area is under 10 pixels (for example 3 x 3 = 9). This
        ' also avoids a zero-width or zero-height Bitmap, which the Bitmap constructor rejects.
        If picMapa.Width * picMapa.Height < 10 Then GoTo adios 'ni vemos
        If Not bSiDibujo Then GoTo adios 'Nos han pedido que no dibujemos

        ' Cleared during the redraw so a call made while drawing is in progress exits at the check
        ' above. It is set back to True at the end.
        bSiDibujo = False
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        oLaImagen = New Bitmap(picMapa.Width, picMapa.Height)
        G = preparaLienzo(oLaImagen, False)

        ' When bRedibujaVista is False, nothing is drawn into the new bitmap. The extra elements
        ' are drawn only when both flags are True.
        If bRedibujaVista Then
            G.Clear(picMapa.BackColor)
            miGrafico.dibujarClase(G, _
                                   New Rectangle(0, 0, picMapa.Width, picMapa.Height), _
                                   bRedibujaVista, 0, 1)

            If bRedibujaEleGr Then dibujarResto(G)

        End If

        cierraLienzo(picMapa, oLaImagen, True)

        llamaRecuadroEleLeye()

        Me.Cursor = miCursor


        bHayQueDibujar = False
        bSiDibujo = True

' No return value is assigned, so the function returns False in every case.
adios:

    End Function

    ''' <summary>
    ''' The redraw comes first so that the image the chart returns reflects the current view.
    ''' nPintaEscala is passed through to the chart unchanged.
    ''' </summary>
    Public Function generaImagen(ByVal nPintaEscala As Byte) As Image Implements funTrasero.funDeclara.IConGrafico.generaImagen

        'Pedir al gráfico que genere la imagen
        'y devolver dicha imagen. Esto está pensado para
        'poder tener un gráfico "soltero", es decir, sin
        'dividido y otras chorradas... en sí, esta rutina
        'es un dibuja normal
        dibujar(True, bVerResto)

        Return miGrafico.generaImagen(False, nPintaEscala)

    End Function

    Public Function refrescar(Optional ByVal bRedibujaVista As Boolean = True, Optional ByVal bRedibujaEleGr As Boolean = True) As Boolean Implements funTrasero.funDeclara.IConGrafico.refrescar

        ' bRedibujaEleGr goes to refresEleGraf, not to dibujar. Whether dibujar adds the extra
        ' elements depends on bVerResto.
        dibujar(bRedibujaVista, bVerResto)
        refresEleGraf(0, bRedibujaEleGr)
        Vista2Mapex(True)

    End Function

#End Region

#Region "Manejo de la Geometria"


    ''' <summary>
    ''' Removes the highlight from the previously active series' legend entry (mode 0) and then
    ''' highlights the new one (mode 1). colCheks is indexed in reverse: with 5 series, series 1
    ''' maps to item 4. The Try ignores a failure when there is no valid previous active series.
    ''' </summary>
    Private Sub activaCapa(ByRef nnn As Int32)

        Dim unCHEQ As funGene.funDeclara.vControlPlus = Nothing
        Try
            unCHEQ = colCheks.Item(miGrafico.Count - miGrafico.serieActiva.IDE)
            recuadraEleLeye(picLeyenda, unCHEQ, 0)
        Catch ex As Exception

        End Try

        miGrafico.NumeroSerieActiva = nnn
        unCHEQ = colCheks.Item(miGrafico.Count - nnn)

        recuadraEleLeye(picLeyenda, unCHEQ, 1)

        ' Shows the active series' point name in the first status panel.
        RefrescaPanel(0, "Elemento Activo: " & _
                      CType(miGrafico.serieActiva.SerieDatos, funGene.clsGeoPunto).Nombre, "")

    End Sub

    ''' <summary>
    ''' bMeMeto stays False while the chart is renumbered, the controls and menu are rebuilt and the
    ''' chart is redrawn, and is set back to True afterwards. Renumbering comes first so that
    ''' preparaControles works with the new IDE values. HayCambios is then set to mark the chart as
    ''' modified.
    ''' </summary>
    Public Sub actualizaMapa()

        bMeMeto = False
        miGrafico.reNumeraIDE()
        preparaControles(True)
        actualizaMenu()
        refrescar(True, True)
        bMeMeto = True
        miGrafico.HayCambios = True

    End Sub

#End Region

End Class

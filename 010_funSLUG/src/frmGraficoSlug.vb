' A window that shows a clsGrafico chart in picMapa, next to a clsInterpretaSlug object and rows
' of value, increment and lock controls. The constructor points the chart's Lienzo at picMapa and
' sets every increment to 10. Drawing for the screen goes through dibujar, which renders into an
' off-screen bitmap and hands it to cierraLienzo for picMapa. The bSiDibujo flag keeps one dibujar
' call from overlapping another. refrescar and generaImagen both draw through dibujar. Assigning a
' new chart or interpretation makes the form update itself through cambiaGrafico, cambiaDatos or
' cambiaInterpreta.
Imports funTrasero.funDeclara
Imports braraZo
Imports funGene.funDeclara
Imports funTrasero
Imports funPibe
Imports funGDI.funGDI
Imports funGene.funError
Imports funGene

Partial Public Class frmGraficoSlug
    Inherits System.Windows.Forms.Form

    Implements IConNombre, IConGrafico

    Friend WithEvents txtDatos_2 As System.Windows.Forms.TextBox
    Friend WithEvents chkCandado_2 As System.Windows.Forms.CheckBox
    Friend WithEvents btnAbajo_2 As System.Windows.Forms.Button
    Friend WithEvents btnArriba_2 As System.Windows.Forms.Button
    Public WithEvents lblUnis_2 As System.Windows.Forms.Label
    Friend WithEvents txtInc_2 As System.Windows.Forms.TextBox
    Friend WithEvents lblInc_2 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_2 As System.Windows.Forms.Label
    Friend WithEvents pan_1 As System.Windows.Forms.Panel
    Friend WithEvents txtDatos_1 As System.Windows.Forms.TextBox
    Friend WithEvents chkCandado_1 As System.Windows.Forms.CheckBox
    Friend WithEvents btnAbajo_1 As System.Windows.Forms.Button
    Friend WithEvents btnArriba_1 As System.Windows.Forms.Button
    Friend WithEvents txtInc_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblInc_1 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_1 As System.Windows.Forms.Label
    Friend WithEvents pan_0 As System.Windows.Forms.Panel
    Friend WithEvents txtDatos_0 As System.Windows.Forms.TextBox
    Friend WithEvents chkCandado_0 As System.Windows.Forms.CheckBox
    Friend WithEvents btnAbajo_0 As System.Windows.Forms.Button
    Friend WithEvents btnArriba_0 As System.Windows.Forms.Button
    Public WithEvents lblUnis_0 As System.Windows.Forms.Label
    Friend WithEvents txtInc_0 As System.Windows.Forms.TextBox
    Friend WithEvents lblInc_0 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_0 As System.Windows.Forms.Label
    Friend WithEvents mnuVerPar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdBoton_8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuHerFijar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHerSimula As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents lblUnis_1 As System.Windows.Forms.Label

    Private Shared ChildInstance As frmGraficoSlug = Nothing

    ''' <summary>
    ''' Declared WithEvents, so the form can handle the chart's events; the constructor makes
    ''' picMapa the chart's drawing surface.
    ''' </summary>
    Protected WithEvents miGrafico As clsGrafico
    Private miSerieCopia As clsRepresentaSerie = Nothing

    Public Event MuestraAyuda As MuestraAyudaEventHandler
    Public Event MuestraNotasInterpretacion As MuestraNotasInterpretacionEventHandler
    Public Event MeCierro As MeCierroEventHandler

    Public Event CambioEnGrafico As CambioEnGraficoEventHandler
    Public Event CambioEnInterpreta As CambioEnInterpretaEventHandler
    Public Event EjecutarInterpretacion As EjecutarInterpretacionEventHandler

    Private bHayAlgo As Boolean = False

    ''' <summary>
    ''' Four step sizes, indexes 0 to 3, each set to 10 by the constructor.
    ''' </summary>
    Private aIncr(0 To 3) As Integer
    Private oControlTexto(0 To 3) As System.Windows.Forms.TextBox

    Private WithEvents fNotas As braraZo.frmNotas

    Private sNotasInterpreta As String = ""

    Private esaListaSeries As New ArrayList
    Private colCheks As New ArrayList

    Private bVerLeyenda As Boolean = True

    Private nAltoLeyendaMapa As Integer = 110

    ''' <summary>
    ''' dibujar sets this back to False once a draw has finished.
    ''' </summary>
    Private bHayQueDibujar As Boolean = False

    ''' <summary>
    ''' When True, dibuja draws the extra elements through dibujarResto, and generaImagen and
    ''' refrescar pass it to dibujar as its second flag.
    ''' </summary>
    Private bVerResto As Boolean = False

    Private apicPanel(0 To 4) As PanelEx

#Region "propiedades y metodos de IConGrafico"

        Public Property ElGrafico() As clsGrafico Implements IConGrafico.ElGrafico
            Get
                Return miGrafico
            End Get
            Set(ByVal value As clsGrafico)
                miGrafico = value
                ' cambiaGrafico runs on every assignment, so the form always reacts to the chart
                ' it now holds.
                cambiaGrafico()
            End Set
        End Property

        Public Property NotasInterpreta() As String
            Get
                Return sNotasInterpreta
            End Get
            Set(ByVal value As String)
                sNotasInterpreta = value
            End Set
        End Property

    Public Property Interpretacion() As clsInterpretaSlug
        Get
            Return esaInterpreta
        End Get
        Set(ByVal value As clsInterpretaSlug)
            ' The same IDE and MODO means only the data changed, so cambiaDatos runs; otherwise
            ' cambiaInterpreta runs. For example, going from IDE 5, MODO 1 to IDE 5, MODO 2 calls
            ' cambiaInterpreta. Both the current and the new interpretation must be non-null,
            ' because And evaluates both comparisons.
            If esaInterpreta.IDE = value.IDE And _
                esaInterpreta.MODO = value.MODO Then
                esaInterpreta = value
                cambiaDatos()
            Else
                esaInterpreta = value
                cambiaInterpreta()
            End If
        End Set
    End Property

    Public Property HayAlgo() As Boolean
            Get
                Return bHayAlgo
            End Get
            Set(ByVal value As Boolean)
                bHayAlgo = value
            End Set
        End Property


#End Region

#Region "propiedades y metodos de IConNombre"
    Public Property IDE() As Integer Implements IConNombre.IDE
        Get
            Return nID
        End Get
        Set(ByVal value As Integer)
            nID = value
        End Set
    End Property

    Public Property Nombre() As String Implements IConNombre.Nombre
        Get
            Return sNombre
        End Get
        Set(ByVal value As String)
            sNombre = value
        End Set
    End Property

#End Region

    Public Sub New(ByVal _Grafico As clsGrafico, _
                   ByVal bMuestroAyuda As Boolean, _
                   ByVal Interpretacion As clsInterpretaSlug)

        ' This must run first, because picMapa has to exist before it is assigned to the chart's
        ' Lienzo.
        Me.InitializeComponent()

        miGrafico = _Grafico
        esaInterpreta = Interpretacion
        miGrafico.Lienzo = Me.picMapa

        activaMenuAyuda(bMuestroAyuda)

        Dim n As Integer
        For n = 0 To 3
            aIncr(n) = 10
        Next n

    End Sub

#Region "dibujos y refrescos"

    ''' <summary>
    ''' Draws onto a Graphics and size given by the caller instead of picMapa, adding the extra
    ''' elements only when bVerResto is set. It always returns True.
    ''' </summary>
    Public Function dibuja(ByVal G As Graphics, _
                            ByVal nAncho As Single, ByVal nAlto As Single) As Boolean

        Me.miGrafico.dibuja(G, nAncho, nAlto)
        If bVerResto Then
            dibujarResto(G)
        End If

        Return True

    End Function

    Public Function dibujar(ByVal bRedibujaVista As Boolean, _
    ByVal bRedibujaEleGr As Boolean, _
    Optional ByVal bMeCuelo As Boolean = False, _
    Optional ByVal bResalte As Boolean = True) _
    As Boolean

        Dim sCursor As System.Windows.Forms.Cursor

        sCursor = Me.Cursor

        ' bMeCuelo forces the draw through even when bSiDibujo is False.
        If bMeCuelo Then
            bSiDibujo = True
        End If

        ' The draw is skipped, returning False, when picMapa has under 10 square pixels or another
        ' draw holds the flag. For example, 3x3 = 9 is skipped, while 2x5 = 10 is drawn.
        If picMapa.Width * picMapa.Height < 10 OrElse Not bSiDibujo Then Exit Function

        ' Clearing the flag makes any call that arrives while this draw runs exit at the check
        ' above; it is set again after the image has been placed.
        bSiDibujo = False

        ' 'started a Long operation: change the mouse cursor to an hourglass
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' The bitmap matches picMapa's size, so the chart rectangle below covers the whole visible
        ' area.
        Dim bmpExportar As New System.Drawing.Bitmap(Me.picMapa.Width, Me.picMapa.Height)
        Dim g As Graphics = preparaLienzo(bmpExportar, False)

        ' Only when bRedibujaVista is set is the bitmap cleared and the chart drawn; the extra
        ' elements need both flags. Either way, the bitmap still goes to cierraLienzo.
        If bRedibujaVista Then 'Y que no se supone que va a ser standart??
            g.Clear(Me.picMapa.BackColor)
            Me.miGrafico.dibujarClase(g, New Rectangle(0, 0, picMapa.Width, picMapa.Height), bRedibujaVista, 0, 1)

            If bRedibujaEleGr Then
                dibujarResto(g)
            End If
        End If

        Call cierraLienzo(Me.picMapa, bmpExportar, True)

        Call llamaRecuadroEleLeye()

        ' and restore the previous cursor
        Me.Cursor = sCursor

        bHayQueDibujar = False
        bSiDibujo = True

        Return True

    End Function

    Public Function generaImagen(ByVal nPintaEscala As Byte) As System.Drawing.Image Implements IConGrafico.generaImagen
        ' bMeCuelo is True here, so the screen draw happens even if bSiDibujo is False; the chart
        ' then builds the image, passing nPintaEscala through.
        dibujar(True, bVerResto, True, True)
        Return miGrafico.generaImagen(False, nPintaEscala)
    End Function

    Public Function refrescar(Optional ByVal bRedibujaVista As Boolean = True, _
   Optional ByVal bRedibujaEleGr As Boolean = True) As Boolean Implements IConGrafico.refrescar

        ' dibujar gets bVerResto rather than bRedibujaEleGr, which goes to refresEleGraf instead.
        ' The function returns True whatever dibujar returns.
        dibujar(bRedibujaVista, bVerResto, False, True)
        Call refresEleGraf(0, bRedibujaEleGr)
        Call Vista2Mapex(True)

        Return True

    End Function

#End Region

End Class

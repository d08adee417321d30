' clsMapa is a composition sheet: an ordered ArrayList of clsGrafiInfo elements (views, texts,
' scales), drawn on a PictureBox canvas through the IDibujable contract. Add numbers, names and
' optionally fits each element, and the first one added becomes active through numGrafiActivo,
' which uses a 1-based position where 0 means none. dibujaMapa sizes Lienzo to Ancho×Alto and
' passes through dibujarClase to dibujar, which paints each visible element in list order;
' generaImagen hands out a copy of that canvas image. SerializaXML and DeSerializaXML share one
' XML layout, and loading needs a second pass that links views to the project and scales to their
' view element once all elements exist.
Imports System
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Collections
Imports System.Windows.Forms
Imports System.Xml
Imports funGDI
Imports funGene
Imports funGene.funDeclara.message

<Serializable()> _
Public Class clsMapa
    Implements funGene.funDeclara.IEnumerable
    Implements funGene.funDeclara.IDibujable
    ''' <summary>
    ''' The numeric value is what the "tipo" XML node holds and what indexes aNumTipos;
    ''' DeSerializaXML only rebuilds Texto, Vista and Escala.
    ''' </summary>
    Public Enum TipoGrafico As Integer
        Nulo = 0
        Vista = 1
        Texto = 2
        Escala = 3
        Grafico = 4
        Imagen = 5
    End Enum

    Private _Nombre As String
    Private aGraficos As ArrayList
    Private miGrafiActivo As clsGrafiInfo
    Private numGrafis As Integer
    Private nGrafiAct As Integer = 0
    Private nIndice As Integer
    ''' <summary>
    ''' Per-type count of elements ever added, indexed by TipoGrafico; asignaNombre numbers default
    ''' names with it, and neither Remove lowers it.
    ''' </summary>
    Private aNumTipos(3) As Integer
    Private nOrden As Integer
    Private nIndice2 As Integer
    Private bHeCambiado As Boolean  ' Esto me indica si el fichero ha sido cambiado
    Private bToyBorrao As Boolean  ' Esto me indica si el fichero ha sido borrao
    Private bVisible As Boolean
    ''' <summary>
    ''' Window placement of the sheet (Left, Top, Width, Height, saved under DocWin), separate from
    ''' the sheet size held in nAncho/nAlto.
    ''' </summary>
    Private miRectReal As Rectangle    'es el real con el punto de insercion donde lo enseñemos
    Private _Proyecto As clsProyectoMisSapos

    Private picMapa As PictureBox
    Private nAlto As Integer
    Private nAncho As Integer

    Property Borra As Boolean Implements funGene.funDeclara.IDibujable.Borra
        Get
            Return bToyBorrao
        End Get
        Set(ByVal value As Boolean)
            bToyBorrao = value
        End Set
    End Property

    Property HayCambios As Boolean Implements funGene.funDeclara.IDibujable.HayCambios
        Get
            Return bHeCambiado
        End Get
        Set(value As Boolean)
            bHeCambiado = value
        End Set
    End Property
    Property Height As Integer Implements funGene.funDeclara.IDibujable.Height
        Get
            Return miRectReal.Height
        End Get
        Set(value As Integer)
            miRectReal.Height = value
        End Set
    End Property
    Public Property Index As Integer Implements funGene.funDeclara.IDibujable.Index
        Get
            Return nIndice2
        End Get
        Set(value As Integer)
            nIndice2 = value
        End Set
    End Property


    Property Left As Integer Implements funGene.funDeclara.IDibujable.Left
        Get
            Return miRectReal.Left
        End Get
        Set(value As Integer)
            miRectReal.X = value
        End Set
    End Property
    Public Property Nombre As String Implements funGene.funDeclara.IDibujable.Nombre
        Get
            Return _Nombre
        End Get
        Set(value As String)
            _Nombre = value
        End Set
    End Property
    Public Property Orden As Integer Implements funGene.funDeclara.IDibujable.Orden
        Get
            Return nOrden
        End Get
        Set(value As Integer)
            nOrden = value
        End Set
    End Property

    ' Tipo: Desolver en un iDibujable
    Public ReadOnly Property Tipo As funGene.funDeclara.eTiposForm Implements funGene.funDeclara.IDibujable.Tipo
        Get
            Return funGene.funDeclara.eTiposForm.Composicion
        End Get
    End Property
    Public Property Top As Integer Implements funGene.funDeclara.IDibujable.Top
        Get
            Return miRectReal.Top
        End Get
        Set(value As Integer)
            miRectReal.Y = value
        End Set
    End Property

    Public Property Visible As Boolean Implements funGene.funDeclara.IDibujable.Visible
        Get
            Return bVisible
        End Get
        Set(value As Boolean)
            bVisible = value
        End Set
    End Property

    Public Property Width As Integer Implements funGene.funDeclara.IDibujable.Width
        Get
            Return miRectReal.Width
        End Get
        Set(value As Integer)
            miRectReal.Width = value
        End Set
    End Property

    Public Property Alto As Integer
        Get
            Return nAlto
        End Get
        Set(value As Integer)
            ' Clamped to at least 100: setting 40 stores 100, so the sheet never gets smaller than
            ' 100 pixels on a side.
            nAlto = funMates.fMax(Of Integer)(100, value)
        End Set
    End Property

    Public Property Ancho As Integer
        Get
            Return nAncho
        End Get
        Set(value As Integer)
            nAncho = funMates.fMax(Of Integer)(100, value)
        End Set
    End Property

    ' Count:          Funcion que debe dar el número de capas que lleva.  
    Public ReadOnly Property Count As Integer Implements funGene.funDeclara.IEnumerable.Count
        Get
            Return aGraficos.Count
        End Get
    End Property
    Public ReadOnly Property Enumera As ArrayList Implements funGene.funDeclara.IEnumerable.Enumera
        Get
            Return aGraficos
        End Get
    End Property
    ' Ya que con cambiar de capa activa interviene el colMapas, etc.  ahora se lo programa en el MisSapos
    Property grafiActivo As clsGrafiInfo
        Get
            Return miGrafiActivo
        End Get
        Set(value As clsGrafiInfo)
            ' An element not in the list gives IndexOf -1, so numGrafiActivo becomes 0: every
            ' Activo flag is cleared and miGrafiActivo keeps its previous value.
            Dim nnn As Integer

            nnn = aGraficos.IndexOf(value)
            Me.numGrafiActivo = nnn + 1
        End Set
    End Property

    ' Grafica:          Funcion que indica si la capa esta en uso al ser activa o no.
    ReadOnly Property HayGraficos As Boolean
        Get
            Return (aGraficos.Count > 0)
        End Get
    End Property

    ReadOnly Property HaySeleccion As Boolean
        Get
            Dim Reng As clsGrafiInfo
            For Each Reng In Me.aGraficos
                If Reng.Seleccionado Then Return True
            Next
            Return False
        End Get
    End Property

    Public Property IDE As Integer
        Get
            Return nIndice
        End Get
        Set(Value As Integer)
            nIndice = Value
        End Set
    End Property
    Public Property Lienzo As PictureBox Implements funGene.funDeclara.IDibujable.Lienzo
        Get
            Return picMapa
        End Get
        Set(value As PictureBox)
            picMapa = value
        End Set
    End Property
    Public Property numGrafiActivo As Integer
        Get
            Return nGrafiAct
        End Get
        Set(Value As Integer)
            Dim Reng As clsGrafiInfo
            ' Clearing every flag first keeps at most one element marked Activo.
            For Each Reng In aGraficos
                Reng.Activo = False
            Next

            nGrafiAct = Value
            ' Value is 1-based: setting 2 activates Item(1); 0 only clears the flags.
            If nGrafiAct > 0 Then
                miGrafiActivo = Item(nGrafiAct - 1)
                Me.miGrafiActivo.Activo = True
            End If
        End Set
    End Property

    Public ReadOnly Property Proyecto As clsProyectoMisSapos
        Get
            Return Me._Proyecto
        End Get
    End Property


    Public Sub New(ByVal eseProyecto As clsProyectoMisSapos)
        iniciaClase()
        Me._Proyecto = eseProyecto
    End Sub
    ' Choca con new automático de por defecto.
    Public Sub New(ByVal eseProyecto As clsProyectoMisSapos, NombreVista As String, nnn As Integer, _Ancho As Integer, _Alto As Integer)
        ' Chaining to the first constructor runs iniciaClase before these assignments, so they are
        ' not overwritten; Ancho and Alto go through their setters and get the 100 minimum.
        Me.New(eseProyecto)
        Me.Nombre = NombreVista
        Me.Ancho = _Ancho
        Me.Alto = _Alto
        Me.nIndice = nnn
    End Sub
    Public Function clonaClase() As clsMapa
        ' The copy shares this sheet's project; all other content is left to copiaClase.
        Dim escapa As New clsMapa(Me._Proyecto)
        escapa.copiaClase(Me)
        Return escapa
    End Function

    Public Sub copiaClase(oClaseOri As clsMapa)
    End Sub

    Protected Sub iniciaClase()
        _Nombre = "Nuevo Mapa"
        aGraficos = New ArrayList
        miGrafiActivo = Nothing
        numGrafis = 0
        nGrafiAct = 0
        nIndice = 0
        nOrden = 0
        nIndice2 = 0        ' Lo tiene que asignar el proyecto.
        bHeCambiado = False
        bToyBorrao = False
        bVisible = True
        miRectReal = New Rectangle

        _Proyecto = Nothing
        ' Gives Lienzo an image from the start. generaImagen copies Lienzo.Image when it is
        ' asked not to redraw and the sheet has been drawn.
        picMapa = New Windows.Forms.PictureBox
        picMapa.Image = New Bitmap(100, 100)

    End Sub

    Public Event actualizaLienzo As funGene.funDeclara.IDibujable.actualizaLienzoEventHandler Implements funGene.funDeclara.IDibujable.actualizaLienzo
    Public Event dibujaLienzo As funGene.funDeclara.IDibujable.dibujaLienzoEventHandler Implements funGene.funDeclara.IDibujable.dibujaLienzo
    Public Event refrescaLienzo As funGene.funDeclara.IDibujable.refrescaLienzoEventHandler Implements funGene.funDeclara.IDibujable.refrescaLienzo
    ' A2011_1221_0054
    Public Function Add(ByVal miGrafi As clsGrafiInfo, bAutoAjuste As Boolean) As Boolean
        Dim bRetorno As Boolean = False
        Dim nnn As Integer = Me.Count
        Dim rRectOri As RectangleF

        ' The count is raised before asignaNombre, so the first view is named "Vista 1", not
        ' "Vista 0".
        aNumTipos(miGrafi.Tipo) = aNumTipos(miGrafi.Tipo) + 1

        miGrafi.IDE = nnn + 1
        If miGrafi.Nombre = "" Then miGrafi.Nombre = asignaNombre(miGrafi.Tipo)

        If bAutoAjuste Then
            Select Case miGrafi.Tipo
                Case TipoGrafico.Vista
                    rRectOri = New RectangleF(0, 0, miGrafi.Ancho, miGrafi.Alto)
                    Dim rRectSal As RectangleF
                    Dim rRectLienzo As RectangleF = New RectangleF(0, 0, nAncho, nAlto)

                    ' Fits the element's own size into the sheet with a margin of 10; only the
                    ' drawing size (AnchoGrafico/AltoGrafico) takes the result.
                    rRectSal = ajustaAreaLienzo(rRectOri, rRectLienzo, 10)
                    miGrafi.AnchoGrafico = rRectSal.Width
                    miGrafi.AltoGrafico = rRectSal.Height

                    ' Centring uses the element's Ancho/Alto, not the fitted size: on a 1000-wide
                    ' sheet, a 600-wide view starts at x = 200.
                    Dim nIni As Single = (nAncho - miGrafi.Ancho) / 2
                    Dim nTop As Single = (nAlto - miGrafi.Alto) / 2
                    miGrafi.mueve(nIni, nTop)

                    ' aquí para no coger una viste y otra que estén el tiempo en la misma escala'

                Case TipoGrafico.Texto

                Case TipoGrafico.Escala

                Case Else

            End Select
        End If

        aGraficos.Add(miGrafi)

        ' The check comes after the append, so it only depends on whether an element is already
        ' active.
        If nGrafiAct = 0 And Me.HayGraficos Then grafiActivo = miGrafi
        bRetorno = True

        Return bRetorno

    End Function

    ' A2011_1221_0054
    Public Function asignaNombre(ByVal nTipo As TipoGrafico) As String
        ' Types other than Vista, Escala and Texto get this fixed name with no number.
        Dim cNombre As String = "Elemento gráfico"

        Select Case nTipo
            Case TipoGrafico.Vista
                cNombre = "Vista " & aNumTipos(nTipo).ToString
            Case TipoGrafico.Escala
                cNombre = "Escala " & aNumTipos(nTipo).ToString
            Case TipoGrafico.Texto
                cNombre = "Texto " & aNumTipos(nTipo).ToString
        End Select
        Return cNombre
    End Function


    ''' <summary>
    ''' Moves the element at 0-based index nOri to nDes, shifting the ones between by one place.
    ''' Example: nOri 1, nDes 3 puts copies of old items 2 and 3 at 1 and 2, and old item 1 at 3.
    ''' Every slot touched holds a new object made by nuevoGrafi, so references kept elsewhere
    ''' (miGrafiActivo, scale links) still point to the old instances. When nDes equals nOri,
    ''' neither loop runs and the item is only replaced by its copy.
    ''' </summary>
    Public Function cambiaGrafi(nOri As Integer, nDes As Integer) As Boolean
        Dim Retorno As Boolean
        Dim miRen As clsGrafiInfo
        Dim elGrafico As clsGrafiInfo = nuevoGrafi(aGraficos(nOri))

        Dim nnn As Integer

        If (nDes > nOri) Then
            ' Moving down the list: each slot takes the copy of its successor, walking from nOri
            ' up.
            For nnn = nOri To nDes - 1
                miRen = nuevoGrafi(aGraficos(nnn + 1))
                aGraficos(nnn) = miRen
            Next
        Else
            ' Moving up the list: walks backwards so each slot takes its predecessor before that
            ' one is overwritten.
            For nnn = nOri To nDes + 1 Step -1
                miRen = nuevoGrafi(aGraficos(nnn - 1))
                aGraficos(nnn) = miRen
            Next
        End If
        aGraficos.Item(nDes) = elGrafico

        ' IDE must follow list position again after the shuffle.
        Me.reNumeraIDE()
        Retorno = True

        Return Retorno

    End Function

    Public Sub clearSelec()
        Dim miRen As clsGrafiInfo

        For Each miRen In aGraficos
            miRen.Seleccionado = False
        Next
    End Sub

    'A2011_1221_0054
    Public Function DeSerializaXML(ByVal nVersion As Integer, cabecera As String, doc As XmlDocument) As Boolean
        Dim Retorno As Boolean

        Dim xnode2 As XmlNode
        Dim nnn As Integer
        Dim nTotReg As Integer
        Dim miGrafi As clsGrafiInfo
        Dim cCamino As String = cabecera

        Dim nTipo As clsMapa.TipoGrafico
        Try
            xnode2 = doc.SelectSingleNode(cabecera & "id")
            If (xnode2 IsNot Nothing) Then Me.Index = CInt(xnode2.InnerXml)
            xnode2 = doc.SelectSingleNode(cabecera & "orden")
            If (xnode2 IsNot Nothing) Then Me.Orden = CInt(xnode2.InnerXml)
            xnode2 = doc.SelectSingleNode(cabecera & "nombre")
            If (xnode2 IsNot Nothing) Then Me.Nombre = xnode2.InnerText
            xnode2 = doc.SelectSingleNode(cabecera & "ancho")
            If (xnode2 IsNot Nothing) Then Me.Ancho = xnode2.InnerXml
            xnode2 = doc.SelectSingleNode(cabecera & "alto")
            If (xnode2 IsNot Nothing) Then Me.Alto = xnode2.InnerXml

            'bloque docWin'
            xnode2 = doc.SelectSingleNode(cabecera & "DocWin/visible")
            ' Accepts "1" or any casing of "true"; SerializaXML writes "True".
            If (xnode2 IsNot Nothing) Then Me.Visible = xnode2.InnerXml = "1" Or xnode2.InnerXml.ToLower = "true"
            xnode2 = doc.SelectSingleNode(cabecera & "DocWin/X")
            If (xnode2 IsNot Nothing) Then Me.Left = xnode2.InnerXml
            xnode2 = doc.SelectSingleNode(cabecera & "DocWin/Y")
            If (xnode2 IsNot Nothing) Then Me.Top = xnode2.InnerXml
            xnode2 = doc.SelectSingleNode(cabecera & "DocWin/ancho")
            If (xnode2 IsNot Nothing) Then Me.Width = xnode2.InnerXml
            xnode2 = doc.SelectSingleNode(cabecera & "DocWin/alto")
            If (xnode2 IsNot Nothing) Then Me.Height = xnode2.InnerXml

            xnode2 = doc.SelectSingleNode(cabecera & "Graficos/numero")
            ' Without a "numero" node, no elements are read.
            nTotReg = If(xnode2 Is Nothing, 0, CInt(xnode2.InnerXml))
            For nnn = 1 To nTotReg
                'grafico_1'
                cCamino = cabecera & "Graficos/" & "Grafico_" & nnn.ToString & "/"
                xnode2 = doc.SelectSingleNode(cCamino & "tipo")
                If (xnode2 IsNot Nothing) Then nTipo = xnode2.InnerXml Else nTipo = clsMapa.TipoGrafico.Nulo

                Select Case nTipo
                    Case clsMapa.TipoGrafico.Texto
                        miGrafi = New clsGrafiTexto
                        DirectCast(miGrafi, clsGrafiTexto).DeSerializaXML(nVersion, cCamino, doc)
                    Case clsMapa.TipoGrafico.Vista
                        miGrafi = New clsGrafiVista
                        DirectCast(miGrafi, clsGrafiVista).DeSerializaXML(nVersion, cCamino, doc)
                    Case clsMapa.TipoGrafico.Escala
                        miGrafi = New clsGrafiEscala
                        DirectCast(miGrafi, clsGrafiEscala).DeSerializaXML(nVersion, cCamino, doc)
                    Case Else
                        miGrafi = Nothing
                End Select

                ' Added without fitting, so the saved sizes are kept; Add still renumbers IDE and
                ' names unnamed elements.
                If miGrafi IsNot Nothing Then Me.Add(miGrafi, False)
            Next

            ' Ahora hay que buscar las vistas y si se enlaza la simbología.

            For Each miGrafi In Enumera
                If miGrafi.Tipo = TipoGrafico.Vista Then
                    DirectCast(miGrafi, clsGrafiVista).Vista = Proyecto.ItemVista(CInt(miGrafi.Tag))
                ElseIf miGrafi.Tipo = TipoGrafico.Escala Then
                    DirectCast(miGrafi, clsGrafiEscala).GraficoVista = aGraficos(CInt(miGrafi.Tag) - 1)
                End If
            Next

            Retorno = True

        Catch ex As Exception
            Retorno = False
        End Try

        Return Retorno
    End Function


    'A2011_1221_0054
    Public Sub desmarcaCambios()
        HayCambios = False
    End Sub


    ''' <summary>
    ''' Preview drawing into an area of nAncho×nAlto: fits the sheet with margin 10, clears with the
    ''' canvas colour and always redraws the elements. Returns where the sheet landed, or an empty
    ''' RectangleF on error. The local miRectReal hides the field of the same name.
    ''' </summary>
    Public Function dibuja(G As Graphics, nAncho As Single, nAlto As Single) As RectangleF Implements funGene.funDeclara.IDibujable.dibuja
        Dim miRectReal As New Rectangle(0, 0, Me.Ancho, Me.Alto)

        Try
            Dim miRectLienzo As New RectangleF(0, 0, nAncho, nAlto)
            Dim rPosicion As RectangleF = ajustaAreaLienzo(miRectReal, miRectLienzo, 10)

            G.Clear(Me.Lienzo.BackColor)
            Call dibujarClase(G, rPosicion, True, Color.PaleGreen.ToArgb)

            Return rPosicion

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ' dibujaMapa:         Dibuja la composición del mapa en su formato normal
    Public Function dibujaMapa(Optional ByVal bRedibuja As Boolean = True) As Boolean
        Dim Retorno As Boolean
        ' Ahora saco el mapa a pantalla, en un lienzo del tamaño de la hoja
        Lienzo.Size = New Size(Me.Ancho, Me.Alto)
        Dim bmp As New Bitmap(Lienzo.Width, Lienzo.Height)
        Dim G As Graphics = preparaLienzo(bmp, False)

        G.Clear(Lienzo.BackColor)
        Dim miRectReal As New Rectangle(0, 0, Me.Ancho, Me.Alto)
        Dim miRectLienzo As New Rectangle(0, 0, Lienzo.Width, Lienzo.Height)
        Dim rPosicion As RectangleF = ajustaAreaLienzo(miRectReal, miRectLienzo, 0)
        Call dibujarClase(G, rPosicion, bRedibuja, Color.PaleGreen.ToArgb)

        Call cierraLienzo(Lienzo, bmp, True)

        Return Retorno
    End Function

    ' dibujarClase:     Dibuja la clase 
    Public Function dibujarClase(G As Graphics, miAreaL As RectangleF, bRedibuja As Boolean, miColorSeleccion As Integer, Optional ByVal nModo As Integer = 0) As Boolean Implements funGene.funDeclara.IDibujable.dibujarClase
        Dim Retorno As Boolean

        Dim miRect As New Rectangle(0, 0, Me.Ancho, Me.Alto)


        ' With bRedibuja False or no elements, G is left as the caller prepared it.
        If (bRedibuja AndAlso aGraficos.Count > 0) Then
            dibujar(G, miAreaL, miRect)
        End If
        Return Retorno

    End Function

    ' dibujar          Hace el "dibuje" real del mapa compuesto 
    ' Nueva versión que mira hacia dentro.
    Private Sub dibujar(ByRef draw As Graphics, areaLienzo As RectangleF, areaReal As RectangleF)
        Dim Reng As clsGrafiInfo

        For Each Reng In aGraficos
            If Reng.Visible Then
                Try
                    Reng.dibujar(draw, areaLienzo, areaReal)
                Catch eError As Exception

                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only the active element is highlighted, and only when some element is selected, using the
    ''' project's selection colour.
    ''' </summary>
    Public Sub dibujaResalte(ByRef draw As Graphics, areaLienzo As RectangleF)
        Dim miRect As New Rectangle(0, 0, Me.Ancho, Me.Alto)

        If Me.HaySeleccion Then
            grafiActivo.resalta(draw, areaLienzo, miRect, Color.FromArgb(_Proyecto.ColorSeleccion))
        End If

    End Sub


    ''' <summary>
    ''' Returns a new Bitmap copied from the canvas image, so the caller can change or dispose it
    ''' without touching Lienzo.
    ''' </summary>
    Public Function generaImagen(bReDibuja As Boolean, nPintaEscala As Byte) As Image Implements funGene.funDeclara.IDibujable.generaImagen
        Dim bmpMapa As Bitmap
        Dim pmpMapa As PictureBox = New PictureBox

        ' A sheet not drawn yet (its canvas not of the sheet's size) is drawn first.
        If bReDibuja Or picMapa.Image.Size <> New Size(Me.Ancho, Me.Alto) Then Call dibujaMapa(True)
        bmpMapa = New Bitmap(Me.picMapa.Image)
        pmpMapa.Image = bmpMapa

        Return pmpMapa.Image
    End Function

    ''' <summary>
    ''' Index is 0-based. An out-of-range index shows a message box and returns Nothing.
    ''' </summary>
    Public Function Item(ByVal Index As Integer) As clsGrafiInfo
        On Error GoTo controlError

        Item = aGraficos.Item(Index)
        Exit Function

controlError:
        Err.Source = "clsMapa::Item"
        MsgBox("procedure: Item(clsMapa) " & Err.Source & "   " & _
            Err.Number & "   " & Err.Description)
    End Function

    ''' <summary>
    ''' Returns True on success; on error it shows a message and returns False. IDE numbers and the
    ''' active index are not updated here.
    ''' </summary>
    Public Function Remove(ByVal Index As Integer) As Boolean
        Dim Retorno As Boolean = False

        On Error GoTo controlError
        aGraficos.RemoveAt(Index)
        Remove = True
        Exit Function

controlError:
        Err.Source = "clsMapa::Remove"
        MsgBox("procedure: Remove(clsMapa) " & Err.Source & "   " & _
            Err.Number & "   " & Err.Description)
    End Function

    ''' <summary>
    ''' ArrayList.Remove ignores an object not in the list, so this returns True then too.
    ''' </summary>
    Public Function Remove(ByVal miCapa As clsGrafiInfo) As Boolean
        Dim Retorno As Boolean = False

        On Error GoTo controlError
        aGraficos.Remove(miCapa)
        Remove = True
        Exit Function

controlError:
        Err.Source = "clsMapa::Remove"
        MsgBox("procedure: Remove(clsMapa) " & Err.Source & "   " & _
            Err.Number & "   " & Err.Description)
    End Function

    ' reNumeraIDE:          Colócales el número que deben de tener
    Public Sub reNumeraIDE()
        Dim miRen As clsGrafiInfo
        Dim nIde As Integer = 0

        ' Example: after removing the first of three elements, the other two get IDE 1 and 2.
        For Each miRen In aGraficos
            nIde = nIde + 1
            miRen.IDE = nIde
        Next
    End Sub

    ''' <summary>
    ''' Scans from the last element, the one painted on top, down to the first. The first visible
    ''' element under (x, y) becomes active and flips its Seleccionado flag, and every other element
    ''' is deselected. Clicking the same element twice therefore deselects it.
    ''' </summary>
    Public Function SelectObjectAt(ByVal x As Integer, ByVal y As Integer) As Boolean
        Dim Retorno As Boolean = False
        Dim miGrafi As clsGrafiInfo
        Dim nnn As Integer

        For nnn = aGraficos.Count - 1 To 0 Step -1
            miGrafi = aGraficos.Item(nnn)
            If miGrafi.Visible AndAlso (miGrafi.identifica(x, y) And Not (Retorno)) Then
                grafiActivo = miGrafi
                miGrafi.Seleccionado = Not miGrafi.Seleccionado
                Retorno = True      ' Es lo únnico que puede selecciona una vez
            Else
                miGrafi.Seleccionado = False
            End If
        Next

        Return Retorno
    End Function

    '        A2011_1221_0054
    Public Function SerializaXML(ByRef writer As XmlTextWriter) As Boolean
        Dim Retorno As Boolean
        Dim nnn As Integer
        Dim oClase As clsGrafiInfo

        Try
            Call writer.WriteElementString("id", Me.Index.ToString)
            Call writer.WriteElementString("orden", Me.Orden.ToString)
            Call writer.WriteElementString("nombre", Me.Nombre)
            Call writer.WriteElementString("ancho", Me.Ancho.ToString)
            Call writer.WriteElementString("alto", Me.Alto.ToString)
            writer.WriteStartElement("DocWin")
            Call writer.WriteElementString("visible", Me.Visible.ToString)
            Call writer.WriteElementString("X", Me.Left.ToString)
            Call writer.WriteElementString("Y", Me.Top.ToString)
            Call writer.WriteElementString("ancho", Me.Width.ToString)
            Call writer.WriteElementString("alto", Me.Height.ToString)
            writer.WriteEndElement()

            ' Graficos
            ' ========
            writer.WriteStartElement("Graficos")
            ' The count written here is the loop bound DeSerializaXML reads back.
            Call writer.WriteElementString("numero", Me.Enumera.Count)

            For nnn = 0 To Me.Enumera.Count - 1
                oClase = Enumera(nnn)
                writer.WriteStartElement("Grafico_" & (nnn + 1).ToString)
                If Not oClase.SerializaXML(writer) Then Return False
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Makes a new object of the matching subclass from capaOri through that subclass's
    ''' constructor; any other type gives Nothing.
    ''' </summary>
    Public Function nuevoGrafi(capaOri As clsGrafiInfo) As clsGrafiInfo
        Select Case capaOri.Tipo
            Case TipoGrafico.Vista
                Return New clsGrafiVista(capaOri)
            Case TipoGrafico.Texto
                Return New clsGrafiTexto(capaOri)
            Case TipoGrafico.Escala
                Return New clsGrafiEscala(capaOri)
            Case Else
                Return Nothing
        End Select
    End Function


End Class

' Keeps a MisSapos project made of the project itself plus its views (clsVista) and maps
' (clsMapa), and reads and writes it as an .mpr_xml XML file. nuevoItem registers each document:
' it appends it to the FEstado list, which sets its Orden, and vistas and mapas also go into the
' 1-based misVistas or misMapas array, whose slot becomes their Index. Loading runs ficheroLee,
' then ficheroLeeXML, then DeSerializaXML, which clears the project with iniciaClase and rebuilds
' both collections through nuevoItem. Saving runs guardar or guardaProyecto, then ficheroEscribe,
' then SerializaXML, after each changed layer is offered for saving, and close checks combine the
' project's change flag with every document's.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Xml
Imports funGene
Imports funGDI.funGDI
Imports funGene.funGene


<Serializable()> _
Public Class clsProyectoMisSapos : Inherits clsProyecto
    Implements funGene.funDeclara.IProyectoDocu

    Private nDocus As Integer   '=========== El número máximo de documentos que se pueden contener
    Private nOrden As Integer   '=========== El número total de documentos
    ''' <summary>
    ''' Deletion mark of the project entry, exposed through Borra.
    ''' </summary>
    Private bToyBorrao As Boolean
    Private bVisible As Boolean
    ''' <summary>
    ''' Window rectangle of the project entry; Left, Top, Width and Height read and write its parts,
    ''' and DeSerializaXML fills it from the DocWin node.
    ''' </summary>
    Private miRectReal As Rectangle
    Private nMapas As Integer
    Private nMapaAct As Integer    '=========== El número del mapa activo 
    ''' <summary>
    ''' Registered documents in registration order. nuevoItem gives each one the current nOrden as
    ''' Orden and then appends it, and iniciaClase sets both to zero, so a document's list position
    ''' and its Orden move together; Item, DocActivo, borraMapa and esUnaVista index this list by
    ''' Orden.
    ''' </summary>
    Private FEstado As ArrayList = New ArrayList
    Private misMapas() As clsMapa    '=========== El contenedor ordenado de los contenidos
    ''' <summary>
    ''' Views are kept in slots 1 to nVistas and slot 0 stays empty, so loops start at 1 and
    ''' desmarcaCambios has to skip Nothing.
    ''' </summary>
    Private misVistas() As clsVista
    Private nVistas As Integer
    Private nVistaAct As Integer
    ''' <summary>
    ''' Selection colour stored as a packed ARGB integer; SerializaXML splits it into A, R, G and B
    ''' elements and DeSerializaXML rebuilds it.
    ''' </summary>
    Private nMapColorSel As Integer
    ''' <summary>
    ''' Position in FEstado of the active document, used by DocActivo and saved as docActivo.
    ''' </summary>
    Private nActiFormu As Integer
    Private dirTrabajo As String
    Private _dirCapas As String
    ''' <summary>
    ''' Root element that ficheroEscribe writes, and the fallback root that DeSerializaXML tries.
    ''' </summary>
    Private Const NOMBRE_PROYECTO As String = "MisSapos"

    ''' <summary>
    ''' Question that sePuedeCerrar shows when it asks whether to save before closing.
    ''' </summary>
    Private sAviso1 As String = funGene.funDeclara.APLI_GENE_AVISO80 & "." & vbCrLf & funGene.funDeclara.APLI_GENE_AVISO80_1
    ''' <summary>
    ''' Replaced by the constructor argument when one is given. Each vista takes its MapexLimitado
    ''' flag from it, and RecuadroMaxVista returns its rectangle.
    ''' </summary>
    Private miConexionExterna As New clsConexionExterna

    Property Borra() As Boolean Implements funGene.funDeclara.IProyectoDocu.Borra
        Get
            Return bToyBorrao
        End Get
        Set(ByVal Value As Boolean)
            bToyBorrao = Value
        End Set
    End Property
    Property HayCambios() As Boolean Implements funGene.funDeclara.IProyectoDocu.HayCambios
        Get
            Return MyBase.HayCambios
        End Get
        Set(ByVal Value As Boolean)
            MyBase.HayCambios = Value
        End Set
    End Property
    Property Height() As Integer Implements funGene.funDeclara.IProyectoDocu.Height
        Get
            Return miRectReal.Height
        End Get
        Set(ByVal value As Integer)
            miRectReal.Height = value
        End Set
    End Property
    ''' <summary>
    ''' Index is always 0 for the project entry and the setter ignores its value, so the assignment
    ''' in nuevoItem has no effect here.
    ''' </summary>
    Property Index() As Integer Implements funGene.funDeclara.IProyectoDocu.Index
        Get
            Return 0
        End Get
        Set(ByVal Value As Integer)
            '=========== No se usa
        End Set
    End Property
    Property Nombre() As String Implements funGene.funDeclara.IProyectoDocu.Nombre
        Get
            Return MyBase.Nombre
        End Get
        Set(ByVal Value As String)
            MyBase.Nombre = Value
        End Set
    End Property
    Property Left() As Integer Implements funGene.funDeclara.IProyectoDocu.Left
        Get
            Return miRectReal.Left
        End Get
        Set(ByVal value As Integer)
            miRectReal.X = value
        End Set
    End Property
    ''' <summary>
    ''' Orden is likewise always 0 for the project entry, whatever nuevoItem assigns.
    ''' </summary>
    Property Orden() As Integer Implements funGene.funDeclara.IProyectoDocu.Orden
        Get
            '=========== No se usa
            Return 0
        End Get
        Set(ByVal Value As Integer)
            '=========== No se usa
        End Set
    End Property
    ''' <summary>
    ''' Reports the project type, so callers can tell this entry apart from vistas and mapas.
    ''' </summary>
    ReadOnly Property Tipo() As funGene.funDeclara.eTiposForm Implements funGene.funDeclara.IProyectoDocu.Tipo
        Get
            Return funGene.funDeclara.eTiposForm.Proyecto
        End Get
    End Property
    Property Top() As Integer Implements funGene.funDeclara.IProyectoDocu.Top
        Get
            Return miRectReal.Top
        End Get
        Set(ByVal value As Integer)
            miRectReal.Y = value
        End Set
    End Property
    Property Visible() As Boolean Implements funGene.funDeclara.IProyectoDocu.Visible
        Get
            Return bVisible
        End Get
        Set(ByVal value As Boolean)
            bVisible = value
        End Set
    End Property
    Property Width() As Integer Implements funGene.funDeclara.IProyectoDocu.Width
        Get
            Return miRectReal.Width
        End Get
        Set(ByVal value As Integer)
            miRectReal.Width = value
        End Set
    End Property

    ReadOnly Property ConexionExterna() As clsConexionExterna
        Get
            Return miConexionExterna
        End Get
    End Property
    Property ColorSeleccion() As Integer
        Get
            Dim nColor As Integer

            nColor = nMapColorSel
            Return nColor
        End Get
        Set(ByVal value As Integer)
            nMapColorSel = value
        End Set
    End Property
    '=========== El directorio donde se encuentran las capas
    Property DirCapas() As String
        Get
            Return _dirCapas
        End Get
        Set(ByVal value As String)
            _dirCapas = value
        End Set
    End Property
    ''' <summary>
    ''' Working directory, used as the default save folder and restored by guardaProyectoComo.
    ''' </summary>
    Property DirProyecto() As String
        Get
            Return dirTrabajo
        End Get
        Set(ByVal value As String)
            dirTrabajo = value
        End Set
    End Property
    Property DocumentoActivo() As Integer
        Get
            Return nActiFormu
        End Get
        Set(ByVal value As Integer)
            nActiFormu = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the FEstado entry at DocumentoActivo, or Nothing when the list is empty; the stored
    ''' index is used as it is.
    ''' </summary>
    Function DocActivo() As funGene.funDeclara.IProyectoDocu
        If FEstado.Count > 0 Then
            Return CType(FEstado(nActiFormu), funGene.funDeclara.IProyectoDocu)
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Maps onto the base Fecha; after a load it holds the file's date from dameLaFecha.
    ''' </summary>
    Property FechaProyecto() As Date
        Get
            Return MyBase.Fecha
        End Get
        Set(ByVal value As Date)
            MyBase.Fecha = value
        End Set
    End Property
    ''' <summary>
    ''' Base construction comes first, then iniciaClase clears all collections. eseExe is the
    ''' assembly whose file date SerializaXML writes as a comment.
    ''' </summary>
    Sub New(ByVal _eseExe As System.Reflection.Assembly)
        MyBase.New()
        Call iniciaClase()
        eseExe = _eseExe
    End Sub
    ''' <summary>
    ''' Opens the given project file. When no file name is given, or when reading fails, it falls
    ''' back to a fresh project, and the user is told about the failure first; nuevoProyecto resets
    ''' through iniciaClase, so anything the failed read loaded is dropped.
    ''' </summary>
    Public Sub New(ByVal eseArchivo As funGene.clsArchivo, ByVal laConexionEx As clsConexionExterna, ByVal _eseExe As System.Reflection.Assembly)
        Me.New(_eseExe)
        ' A Nothing connection keeps the default one created with the field.
        If Not laConexionEx Is Nothing Then miConexionExterna = laConexionEx
        If eseArchivo Is Nothing OrElse (eseArchivo.NombreCompleto = "") Then
            nuevoProyecto(True)
        Else
            If ficheroLee(eseArchivo) = False Then
                MsgBox("El archivo " & eseArchivo.NombreCompleto & vbCrLf & " no se encuentra o no es correcto", MsgBoxStyle.Exclamation)
                nuevoProyecto(True)
            End If
        End If
        eseExe = _eseExe
    End Sub

    ''' <summary>
    ''' Builds a customised project through nuevoProyectoPerso with the given number, and makes a
    ''' plain new project if that reports failure.
    ''' </summary>
    Public Sub New(ByVal nParticularizacion As Integer, ByVal _eseExe As System.Reflection.Assembly)
        Me.New(_eseExe)
        If Not nuevoProyectoPerso(Me, nParticularizacion) Then
            nuevoProyecto(True)
        End If
        eseExe = _eseExe
    End Sub
    ''' <summary>
    ''' The copy starts as a freshly initialised instance, then copiaClase overwrites its state with
    ''' this one's, passing True so the base copies its data too.
    ''' </summary>
    Public Overrides Function clonaClase() As funGene.clsProyecto
        Dim oClaseDest As clsProyectoMisSapos
        oClaseDest = New clsProyectoMisSapos(Me.EnsambladoProyecto)
        oClaseDest.copiaClase(Me, True)
        Return oClaseDest
    End Function

    ''' <summary>
    ''' Counters and settings are copied by value, and only the file description is cloned. The new
    ''' FEstado list and the new arrays hold the same vista and mapa objects as the source, so a
    ''' change to a document shows in both projects.
    ''' </summary>
    Public Sub copiaClase(ByVal oClaseOri As clsProyectoMisSapos, ByVal bClonaDatos As Boolean)
        Call MyBase.copiaClase(oClaseOri, bClonaDatos)
        Me._miArchivo = oClaseOri._miArchivo.clonaClase
        nDocus = oClaseOri.nDocus
        nOrden = oClaseOri.nOrden
        Me.Fecha = oClaseOri.Fecha
        Me.nMapas = oClaseOri.nMapas
        Me.nMapaAct = oClaseOri.nMapaAct
        Me.FEstado = New ArrayList
        For Each oDoc00 As funGene.funDeclara.IProyectoDocu In oClaseOri.FEstado
            Me.FEstado.Add(oDoc00)
        Next
        Dim nn As Integer
        ' The arrays are 1-based with slot 0 left empty, so each is sized to count plus one and
        ' filled from 1. For example, nMapas = 2 gives slots 0 to 2 and copies slots 1 and 2.
        ReDim Me.misMapas(nMapas)
        nn = 1
        Do While nn <= nMapas
            Me.misMapas(nn) = oClaseOri.misMapas(nn)
            nn += 1
        Loop
        Me.nVistas = oClaseOri.nVistas
        Me.nVistaAct = oClaseOri.nVistaAct
        ReDim Me.misVistas(nVistas)
        nn = 1
        Do While nn <= nVistas
            Me.misVistas(nn) = oClaseOri.misVistas(nn)
            nn += 1
        Loop

        Me.nMapColorSel = oClaseOri.nMapColorSel
        Me.nActiFormu = oClaseOri.nActiFormu
        Me.dirTrabajo = oClaseOri.dirTrabajo
        Me._dirCapas = oClaseOri._dirCapas
    End Sub
    ''' <summary>
    ''' Resets the project to an empty state with no documents. ficheroLeeXML and nuevoProyecto call
    ''' it before rebuilding, so the counters and FEstado start at zero before nuevoItem runs.
    ''' </summary>
    Private Sub iniciaClase()
        Call MyBase.iniciaClase()
        _miArchivo.Nombre = funDeclara.APLI_SAPOS_NUEVOPROYECTO
        _miArchivo.Descripcion = funDeclara.APLI_SAPOS_PROYECTO
        _miArchivo.Filtro = funDeclara.APLI_SAPOS_PROYECTO & " (*.mpr_xml)|*.mpr_xml"
        nDocus = 0
        nOrden = 0
        bCambiaProyecto = False
        nMapas = 0
        nMapaAct = 0
        FEstado = New ArrayList
        ReDim misMapas(0)
        ReDim misVistas(0)
        nVistas = 0
        nVistaAct = 0
        ' Default selection colour is alpha 255, red 128, green 255 and blue 255, kept as its
        ' packed ARGB integer.
        nMapColorSel = System.Drawing.Color.FromArgb(255, 128, 255, 255).ToArgb
        nActiFormu = 0
        dirTrabajo = funGene.funGene.dirActual
        ' Layers default to the working directory until a project file supplies dirCapas.
        _dirCapas = dirTrabajo
        Call cargaVariables()
    End Sub
    ''' <summary>
    ''' Counts the FEstado entries, and the project entry itself is one of them.
    ''' </summary>
    Function Count() As Integer
        Return FEstado.Count
    End Function
    ''' <summary>
    ''' Rebuilds the project from a loaded XmlDocument, with ruta naming the root element to search
    ''' under. It reads the summary fields first, registers the project entry, and then hands each
    ''' Vista_n and Mapa_n node to a new clsVista or clsMapa. Any exception returns False and keeps
    ''' whatever had been registered up to that point.
    ''' </summary>
    Private Function DeSerializaXML(ByVal ruta As String, ByRef doc As XmlDocument) As Boolean
        Dim leyenda As String
        Dim nVersion As Integer
        Dim nA As Integer, nR As Integer, nV As Integer, nB As Integer
        Dim aDato As XmlNode
        Dim elProyecto As XmlNodeList
        Dim oVista As clsVista
        Dim oMapa As clsMapa
        Dim dowin As funGene.funDeclara.IProyectoDocu

        Try
            ' The root element is looked up under the file name first. Files written by
            ' ficheroEscribe use MisSapos as the root, and the fallback below finds those, also
            ' when the file name is no valid element name (a leading digit, say).
            Try
                elProyecto = doc.SelectNodes("/" & ruta & "/Proyecto")
            Catch exRuta As System.Xml.XPath.XPathException
                elProyecto = Nothing
            End Try
            If elProyecto Is Nothing OrElse elProyecto.Count <= 0 Then
                '=========== Compatibilidad con versiones acceso
                elProyecto = doc.SelectNodes("/MisSapos/Proyecto")
                If elProyecto.Count > 0 Then
                    ruta = NOMBRE_PROYECTO
                Else
                    Return False
                End If
            End If

            ' Every summary value lives under Proyecto/Resumen. Each one is optional, and a
            ' missing node keeps the value that iniciaClase set.
            leyenda = "/" & ruta & "/Proyecto/Resumen/"
            aDato = doc.SelectSingleNode(leyenda & "version")
            ' A file without a version node is read as version 3.2.0. The number from numVersion
            ' is passed to each vista and mapa reader.
            If Not aDato Is Nothing Then
                nVersion = numVersion(aDato.InnerXml)
            Else
                nVersion = numVersion("3.2.0")
            End If
            aDato = doc.SelectSingleNode(leyenda & "fechaCreacion")
            If Not aDato Is Nothing Then Me.FechaCreacion = funGene.funFechas.LeeFechaDiaMesAnyo(aDato.InnerXml)
            aDato = doc.SelectSingleNode(leyenda & "fechaModificacion")
            If Not aDato Is Nothing Then Me.FechaProyecto = funGene.funFechas.LeeFechaDiaMesAnyo(aDato.InnerXml)
            aDato = doc.SelectSingleNode(leyenda & "nombreProyecto")
            If Not aDato Is Nothing Then Me.Nombre = aDato.InnerText
            aDato = doc.SelectSingleNode(leyenda & "descripcion")
            If Not aDato Is Nothing Then Me.Descripcion = aDato.InnerText
            aDato = doc.SelectSingleNode(leyenda & "dirCapas")
            If Not aDato Is Nothing Then Me.DirCapas = aDato.InnerText
            aDato = doc.SelectSingleNode(leyenda & "DocWin/visible")
            ' Accepts "1" or a case-insensitive "true"; SerializaXML writes Boolean.ToString,
            ' which gives "True".
            If Not aDato Is Nothing Then Me.Visible = (aDato.InnerXml = "1" Or aDato.InnerXml.ToLower = "true")
            aDato = doc.SelectSingleNode(leyenda & "DocWin/X")
            ' CInt throws on non-numeric text, and the outer Catch turns that into a False result.
            If Not aDato Is Nothing Then Me.Left = CInt(aDato.InnerXml)
            aDato = doc.SelectSingleNode(leyenda & "DocWin/Y")
            If Not aDato Is Nothing Then Me.Top = CInt(aDato.InnerXml)
            aDato = doc.SelectSingleNode(leyenda & "DocWin/ancho")
            If Not aDato Is Nothing Then Me.Width = CInt(aDato.InnerXml)
            aDato = doc.SelectSingleNode(leyenda & "DocWin/alto")
            If Not aDato Is Nothing Then Me.Height = CInt(aDato.InnerXml)

            aDato = doc.SelectSingleNode(leyenda & "docActivo")
            If Not aDato Is Nothing Then Me.DocumentoActivo = CInt(aDato.InnerXml)

            ' Components with no node stay at 0, so a file without SelColor yields the colour with
            ' alpha, red, green and blue all 0.
            aDato = doc.SelectSingleNode(leyenda & "SelColor/A")
            If Not aDato Is Nothing Then nA = CInt(aDato.InnerXml)
            aDato = doc.SelectSingleNode(leyenda & "SelColor/R")
            If Not aDato Is Nothing Then nR = CInt(aDato.InnerXml)
            aDato = doc.SelectSingleNode(leyenda & "SelColor/G")
            If Not aDato Is Nothing Then nV = CInt(aDato.InnerXml)
            aDato = doc.SelectSingleNode(leyenda & "SelColor/B")
            If Not aDato Is Nothing Then nB = CInt(aDato.InnerXml)
            Me.ColorSeleccion = System.Drawing.Color.FromArgb(nA, nR, nV, nB).ToArgb()

            aDato = doc.SelectSingleNode(leyenda & "observa")
            If Not aDato Is Nothing Then Me.Observaciones = aDato.InnerText

            ' The project registers itself first. Because iniciaClase reset the counters, it takes
            ' position 0 in FEstado, ahead of every vista and mapa.
            dowin = nuevoItem(Me, Me.Nombre, True, Me.Left, Me.Top, Me.Width, Me.Height)

            ' This local count holds the number read from the file, while the field nVistas is
            ' still raised by nuevoItem for each vista it accepts.
            Dim nFor As Integer, nVistas As Integer
            leyenda = "/" & ruta & "/Proyecto/Vistas/"
            aDato = doc.SelectSingleNode(leyenda & "numero")
            nVistas = If(aDato Is Nothing, 0, CInt(aDato.InnerXml))
            For nFor = 1 To nVistas
                oVista = New clsVista(Me)
                ' A vista whose own reader returns False is not registered, so the vistas that are
                ' accepted still get consecutive Index values.
                If oVista.DeSerializaXML(nVersion, leyenda & "Vista_" & nFor.ToString & "/", doc) Then
                    ' The file's docActivo refers to the Orden each document had when it was
                    ' saved. The saved Orden is kept before nuevoItem replaces it, and on a match
                    ' the active index moves to the new position. For example, with docActivo 2
                    ' and a vista saved with Orden 2, DocumentoActivo becomes the Orden that
                    ' nuevoItem now gives that vista.
                    Dim nOrdenLeido As Integer = oVista.Orden
                    dowin = nuevoItem(oVista, oVista.Nombre, True, oVista.Left, oVista.Top, oVista.Width, oVista.Height)
                    If nOrdenLeido = Me.DocumentoActivo Then Me.DocumentoActivo = dowin.Orden
                    dowin = Nothing
                End If
                oVista = Nothing
            Next
            leyenda = "/" & ruta & "/Proyecto/Mapas/"
            '=========== Los Mapas
            aDato = doc.SelectSingleNode(leyenda & "numero")
            nVistas = If(aDato Is Nothing, 0, CInt(aDato.InnerXml))
            For nFor = 1 To nVistas
                oMapa = New clsMapa(Me)
                If oMapa.DeSerializaXML(nVersion, leyenda & "Mapa_" & nFor.ToString & "/", doc) Then
                    ' Remaps the active document the same way as for vistas.
                    Dim nOrdenLeido As Integer = oMapa.Orden
                    dowin = nuevoItem(oMapa, oMapa.Nombre, True, oMapa.Left, oMapa.Top, oMapa.Width, oMapa.Height)
                    If nOrdenLeido = Me.DocumentoActivo Then Me.DocumentoActivo = dowin.Orden
                    dowin = Nothing
                End If
                oMapa = Nothing
            Next
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Returns the live FEstado list rather than a copy, so a caller that changes it changes the
    ''' project.
    ''' </summary>
    Function Enumera() As ArrayList
        Return FEstado
    End Function


    ''' <summary>
    ''' Looks up a document by its Orden; a position that InterCerrado judges outside 0 to Count-1
    ''' gives Nothing.
    ''' </summary>
    Function Item(ByVal nOrden As Integer) As funGene.funDeclara.IProyectoDocu
        If funGene.funMates.InterCerrado(0, nOrden, FEstado.Count - 1) Then
            Return CType(FEstado(nOrden), funGene.funDeclara.IProyectoDocu)
        Else
            Return Nothing
        End If
    End Function
    '==========================================================================================
    Function nuevoItem(ByVal esteDocu As funGene.funDeclara.IProyectoDocu, ByVal sTexto As String, _
        ByVal bOpen As Boolean, ByVal nX As Integer, ByVal nY As Integer, _
        ByVal nAncho As Integer, ByVal nAlto As Integer) As funGene.funDeclara.IProyectoDocu
        ' Vistas and mapas are appended to their 1-based arrays and get their slot as Index. Every
        ' document then gets the next Orden, the given name and rectangle, is visible with no
        ' changes and no deletion mark, and is added to FEstado. Example on an empty project: the
        ' project entry takes Orden 0, a first vista Orden 1 with Index 1, and a first mapa Orden
        ' 2 with Index 1.
        Dim nCta As Integer
        ' Matching is by runtime type name, so a type whose name is none of these falls through
        ' and is added to FEstado only, with Index 0.
        Select Case TypeName(esteDocu)
            Case "clsProyecto"
                nOrden = 0
                nCta = 0
            Case "clsVista"
                nVistas += 1
                ReDim Preserve misVistas(nVistas)
                ' Each vista takes the view-limit flag from the external connection at the moment
                ' it is registered.
                CType(esteDocu, clsVista).MapexLimitado = miConexionExterna.ext_LimitoVistas
                misVistas(nVistas) = CType(esteDocu, clsVista)
                nCta = nVistas
            Case "clsMapa"
                nMapas += 1
                ReDim Preserve misMapas(nMapas)
                misMapas(nMapas) = CType(esteDocu, clsMapa)
                nCta = nMapas
        End Select
        ' Orden comes from the counter before it is raised at the end, so it equals the entry's
        ' position in FEstado.
        esteDocu.Orden = nOrden
        esteDocu.Index = nCta
        esteDocu.Nombre = sTexto
        esteDocu.HayCambios = False
        esteDocu.Borra = False
        esteDocu.Visible = True
        esteDocu.Left = nX
        esteDocu.Top = nY
        esteDocu.Width = nAncho
        esteDocu.Height = nAlto
        FEstado.Add(esteDocu)
        nOrden += 1
        Return esteDocu
    End Function
    ''' <summary>
    ''' Overload that takes a clsGeoRectangulo. Its xMin, yMin, Ancho and Alto are converted with
    ''' CInt, which rounds halves to even, so 10.5 becomes 10 and 11.5 becomes 12.
    ''' </summary>
    Function nuevoItem(ByVal fff As funGene.funDeclara.IProyectoDocu, ByVal sTexto As String, _
        ByVal bOpen As Boolean, ByVal miRect As funGene.clsGeoRectangulo) As funGene.funDeclara.IProyectoDocu
        Return nuevoItem(fff, sTexto, bOpen, CInt(miRect.xMin), CInt(miRect.yMin), CInt(miRect.Ancho), CInt(miRect.Alto))
    End Function

#Region "======== Mapas del proyecto ==========================================================="
    ''' <summary>
    ''' Marks a mapa deleted or restored by its Orden. The FEstado entry gets the mark, its Index
    ''' finds the mapa in misMapas, and that mapa gets the same mark and is hidden either way.
    ''' numOrden must be a valid FEstado position, or the ArrayList throws.
    ''' </summary>
    Sub borraMapa(ByVal numOrden As Integer, ByVal bbb As Boolean)
        Dim uno As funGene.funDeclara.IProyectoDocu
        Dim n As Integer
        uno = CType(FEstado.Item(numOrden), funGene.funDeclara.IProyectoDocu)
        uno.Borra = bbb
        n = uno.Index
        Me.misMapas(n).Borra = bbb
        Me.misMapas(n).Visible = False
    End Sub
    ''' <summary>
    ''' True when the FEstado entry at that Orden reports Tipo Composicion.
    ''' </summary>
    Function esUnMapa(ByVal numOrden As Integer) As Boolean
        Dim uno As funGene.funDeclara.IProyectoDocu
        uno = CType(FEstado.Item(numOrden), funGene.funDeclara.IProyectoDocu)
        Return (uno.Tipo = funGene.funDeclara.eTiposForm.Composicion)
    End Function
    ''' <summary>
    ''' Returns the mapa in slot Index of the 1-based array. Slot 0 gives Nothing, and an index past
    ''' the end shows an error box and also returns Nothing.
    ''' </summary>
    Function ItemMapa(ByVal Index As Integer) As clsMapa
        On Error GoTo errores

        ItemMapa = misMapas(Index)

        Exit Function
errores:
        Err.Source = "clsProyecto.ItemMapa"
        MsgBox("procedure: ItemMapa(clsProyectoMisSapos) " & Err.Source & "   " & _
               Err.Number & "   " & Err.Description)
    End Function
    Property NumeroMapas() As Integer
        Get
            Return nMapas
        End Get
        Set(ByVal value As Integer)
            nMapas = value
        End Set
    End Property
    ''' <summary>
    ''' Accepts only 1 to nMapas, and only while the project has at least one vista; other values
    ''' are ignored without an error.
    ''' </summary>
    Property MapaActivo() As Integer
        Get
            Return nMapaAct
        End Get
        Set(ByVal value As Integer)
            If funGene.funMates.InterCerrado(1, value, nMapas) And nVistas > 0 Then nMapaAct = value
        End Set
    End Property
#End Region
#Region "======== Vistas del proyecto =========================================================="
    ''' <summary>
    ''' Same as borraMapa, applied to the vista array.
    ''' </summary>
    Sub borraVista(ByVal numOrden As Integer, ByVal bbb As Boolean)
        Dim uno As funGene.funDeclara.IProyectoDocu
        Dim n As Integer
        uno = CType(FEstado.Item(numOrden), funGene.funDeclara.IProyectoDocu)
        uno.Borra = bbb
        n = uno.Index
        Me.misVistas(n).Borra = bbb
        Me.misVistas(n).Visible = False
    End Sub
    ''' <summary>
    ''' True when the FEstado entry at that Orden reports Tipo Vista.
    ''' </summary>
    Function esUnaVista(ByVal numOrden As Integer) As Boolean
        Dim uno As funGene.funDeclara.IProyectoDocu
        uno = CType(FEstado.Item(numOrden), funGene.funDeclara.IProyectoDocu)
        Return (uno.Tipo = funGene.funDeclara.eTiposForm.Vista)
    End Function
    ''' <summary>
    ''' Same as ItemMapa: slot 0 gives Nothing, and an out-of-range index shows an error box and
    ''' returns Nothing.
    ''' </summary>
    Function ItemVista(ByVal Index As Integer) As clsVista
        On Error GoTo errores

        ItemVista = misVistas(Index)

        Exit Function
errores:
        Err.Source = "clsProyecto.ItemVista"
        MsgBox("procedure: ItemVista(clsProyectoMisSapos) " & Err.Source & "   " & _
               Err.Number & "   " & Err.Description)
    End Function
    Property NumeroVistas() As Integer
        Get
            Return nVistas
        End Get
        Set(ByVal value As Integer)
            nVistas = value
        End Set
    End Property
    ''' <summary>
    ''' Accepts only 1 to nVistas; any other value leaves the active vista unchanged.
    ''' </summary>
    Property VistaActiva() As Integer
        Get
            Return nVistaAct
        End Get
        Set(ByVal value As Integer)
            If funGene.funMates.InterCerrado(1, value, nVistas) Then nVistaAct = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the rectangle held by the external connection.
    ''' </summary>
    Function RecuadroMaxVista() As funGene.clsGeoRectangulo
        Return Me.miConexionExterna.miRect
    End Function
#End Region
    ''' <summary>
    ''' Returns True as soon as the project's flag or any registered document's flag is set, and
    ''' stops at the first changed document.
    ''' </summary>
    Function compruebaCambios() As Boolean
        compruebaCambios = HayCambios
        If Not compruebaCambios Then
            If Not FEstado Is Nothing Then
                If FEstado.Count > 0 Then
                    For Each oDowin As funGene.funDeclara.IProyectoDocu In FEstado
                        If oDowin.HayCambios Then
                            compruebaCambios = True
                            Exit For
                        End If
                    Next
                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' Goes through the vistas registered in FEstado and asks about each changed layer. Yes writes
    ''' the layer and a failed write returns False, No skips it, and Cancel returns False. True
    ''' means every prompt was answered without cancelling; project and mapa entries are passed
    ''' over.
    ''' </summary>
    Function CompruebaCapasGrabadas() As Boolean
        For Each oDowin As funGene.funDeclara.IProyectoDocu In FEstado
            Select Case TypeName(oDowin)
                Case "clsProyecto"
                Case "clsVista"
                    For Each oCapa As clsCapa In misVistas(oDowin.Index).Enumera
                        If oCapa.HayCambios Then
                            ' OkCancel (1) combined with YesNoCancel (3) still gives 3, so the box
                            ' shows Yes, No and Cancel; the Exclamation bit only adds the icon.
                            Select Case MsgBox("La capa " & oCapa.Nombre & " ha cambiado." & vbCrLf & "¿Guardamos los cambios?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNoCancel, "Guardar archivo")
                                Case MsgBoxResult.Yes
                                    If Not oCapa.ficheroCapaEscribe() Then Return False
                                Case MsgBoxResult.No
                                Case MsgBoxResult.Cancel
                                    Return False
                            End Select
                        End If
                    Next
                Case "clsMapa"
            End Select
        Next
        Return True
    End Function
    ''' <summary>
    ''' Layers are settled first, so cancelling a layer prompt cancels the close before the project
    ''' is asked about. With no project changes it returns True after the layer check; No clears the
    ''' caller's flag and returns True, and Cancel returns False.
    ''' </summary>
    Private Function confirCerrar(ByRef bHayCambios As Boolean, ByVal sMensaje As String) As Boolean
        confirCerrar = True
        If Not CompruebaCapasGrabadas() Then Return False
        If Not bHayCambios Then Return True
        Select Case MsgBox(sMensaje, MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNoCancel, "Guardar proyecto")
            Case MsgBoxResult.Yes
                Return guardaProyecto()
            Case MsgBoxResult.No
                bHayCambios = False
                Return True
            Case MsgBoxResult.Cancel
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Clears the change flags of the project and of every vista and mapa in the arrays; the
    ''' Nothing checks skip the empty slot 0.
    ''' </summary>
    Public Sub desmarcaCambios()
        Me.HayCambios = False
        For Each oVis As clsVista In misVistas
            If Not oVis Is Nothing Then oVis.desmarcaCambios()
        Next
        For Each oMapa As clsMapa In misMapas
            If Not oMapa Is Nothing Then oMapa.desmarcaCambios()
        Next
    End Sub
    ''' <summary>
    ''' Writes the project as XML under a MisSapos root and forces the .mpr_xml extension. Any
    ''' error, or a False from SerializaXML, jumps to finalCierre, which closes the writer and shows
    ''' a warning. On success the file description is updated and every change flag is cleared.
    ''' </summary>
    Overrides Function ficheroEscribe(ByVal eseArchivo As funGene.clsArchivo) As Boolean
        Dim bGrabado As Boolean
        Dim historicoCursor As Cursor = Cursor.Current
        Dim grabaXML As XmlTextWriter
        Dim sCabecera As String

        Cursor.Current = Cursors.WaitCursor
        bGrabado = False    '=========== Por defecto al principio no está guardado
        On Error GoTo finalCierre
        If eseArchivo.ExtensionArchivo.ToUpper <> "mpr_xml".ToUpper Then
            eseArchivo.NombreCompleto = eseArchivo.NombreSinExtension & ".mpr_xml"
        End If
        ' An existing file of that name is removed first and then written from scratch.
        If buscaDir(eseArchivo.NombreCompleto, FileAttribute.Normal) <> "" Then Kill(eseArchivo.NombreCompleto)
        ' Passing Nothing as the encoding makes the writer use UTF-8.
        grabaXML = New XmlTextWriter(eseArchivo.NombreCompleto, Nothing)
        sCabecera = NOMBRE_PROYECTO
        With grabaXML
            .Formatting = Formatting.Indented
            .Indentation = 4
            .WriteStartDocument()
            .WriteStartElement(sCabecera)
            If Not SerializaXML(grabaXML) Then
                GoTo finalCierre
            End If
            .WriteEndElement()
            .WriteEndDocument()
            .Flush()
            .Close()
        End With
        ' Only after a complete write does the file description take the project's name,
        ' description and filter, and a clone of it becomes the project's file.
        eseArchivo.Nombre = MyBase.Nombre
        eseArchivo.Descripcion = MyBase.Descripcion
        eseArchivo.Filtro = MyBase.Filtro
        eseArchivo.Fecha = Now
        MyBase.Archivo = eseArchivo.clonaClase
        MyBase.HayCambios = False
        For Each oDowin As funGene.funDeclara.IProyectoDocu In FEstado
            oDowin.HayCambios = False
        Next
        bGrabado = True

finalCierre:
        If Not bGrabado AndAlso grabaXML IsNot Nothing Then grabaXML.Close()
        grabaXML = Nothing
        If Not bGrabado Then
            MessageBox.Show(APLI_GENE_AVISO32 & " " & eseArchivo.NombreArchivo & ".", APLI_GENE_AVISO33, _
                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        Cursor.Current = historicoCursor
        Return bGrabado
    End Function
    ''' <summary>
    ''' A file with the mpr_xml extension goes straight to the XML reader. Any other extension is
    ''' first offered to brimeTec.MprLee, and is parsed as XML only if that fails.
    ''' </summary>
    Overrides Function ficheroLee(ByVal eseArchivo As funGene.clsArchivo) As Boolean
        Dim sExtension As String = eseArchivo.ExtensionArchivo.ToLower
        If sExtension = "mpr_xml" Then Return ficheroLeeXML(eseArchivo)
        If brimeTec.MprLee(Me, eseArchivo) Then
            MyBase.Archivo = eseArchivo.clonaClase
            MyBase.Fecha = funGene.funGene.dameLaFecha(eseArchivo.NombreCompleto)
            Return True
        End If

        Return ficheroLeeXML(eseArchivo)
    End Function
    ''' <summary>
    ''' Reads an .mpr_xml file. A missing file, a parse error or a failed DeSerializaXML all end in
    ''' a warning and False. iniciaClase runs before parsing, so a file that exists but fails to
    ''' load still leaves the project emptied.
    ''' </summary>
    Private Overloads Function ficheroLeeXML(ByVal eseArchivo As funGene.clsArchivo) As Boolean
        Dim bLeido As Boolean
        Dim miXML As New XmlDocument
        Dim nomRuta As String
        Dim grabaXML As XmlTextReader = Nothing
        Dim cGuia As Cursor = Cursor.Current

        bLeido = False
        Cursor.Current = Cursors.WaitCursor
        If buscaDir(eseArchivo.NombreCompleto, FileAttribute.Normal) = "" Then
            GoTo finalCierre
        End If
        Call iniciaClase()
        grabaXML = New XmlTextReader(eseArchivo.NombreCompleto)
        ' With no resolver, the reader fetches no external DTDs or entities that the file refers
        ' to.
        grabaXML.XmlResolver = Nothing
        Try
            miXML.Load(grabaXML)
            grabaXML.Close()
        Catch ex As Exception
            grabaXML.Close()
            GoTo finalCierre
        End Try
        Try
            eseArchivo.Nombre = MyBase.Nombre
            eseArchivo.Descripcion = MyBase.Descripcion
            eseArchivo.Filtro = MyBase.Filtro
            MyBase.Archivo = eseArchivo.clonaClase
            ' The file name with spaces changed to underscores is tried as the root element, so
            ' Sapos 1 becomes Sapos_1; DeSerializaXML falls back to MisSapos when nothing is found
            ' there.
            nomRuta = eseArchivo.NombreArchivo.Replace(" ", "_")
            If DeSerializaXML(nomRuta, miXML) = False Then
                GoTo finalCierre
            End If
        Catch ex As Exception
            MyBase.Archivo.NombreCompleto = ""
            GoTo finalCierre
        End Try
        ' The project date becomes the file's date from dameLaFecha, replacing the
        ' fechaModificacion value that DeSerializaXML set earlier.
        MyBase.Fecha = funGene.funGene.dameLaFecha(eseArchivo.NombreCompleto)
        MyBase.HayCambios = False
        bLeido = True
finalCierre:
        grabaXML = Nothing
        If Not bLeido Then
            MessageBox.Show(APLI_GENE_AVISO31 & " " & eseArchivo.NombreCompleto & ".", APLI_GENE_AVISO34, _
                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        Cursor.Current = cGuia
        Return bLeido
    End Function
    ''' <summary>
    ''' Saves only when compruebaCambios finds changes; with nothing changed it returns False and
    ''' writes nothing.
    ''' </summary>
    Overrides Function guardar() As Boolean
        If Me.compruebaCambios Then Return guardaProyecto()
        Return False
    End Function
    ''' <summary>
    ''' A file name that contains the default project label, which every name built by nuevoProyecto
    ''' does, or an empty name, sends the user to Save As. Otherwise the changed layers are settled
    ''' and the same file is rewritten.
    ''' </summary>
    Function guardaProyecto() As Boolean
        If InStr(_miArchivo.NombreArchivo, funDeclara.APLI_SAPOS_PROYECTO) > 0 OrElse _miArchivo.NombreArchivo = "" Then
            Return guardaProyectoComo()
        Else
            If Not CompruebaCapasGrabadas() Then Return False
            Return ficheroEscribe(_miArchivo)
        End If
    End Function
    ''' <summary>
    ''' Asks for a destination through buscaArchivo, starting in the current file's folder when that
    ''' folder exists and in the working directory otherwise. The chosen file becomes the project's
    ''' file only after ficheroEscribe succeeds, and the working directory is restored afterwards.
    ''' </summary>
    Function guardaProyectoComo() As Boolean
        Dim eseArchivo As funGene.clsArchivo, sRuta As String, cNomBase As String
        Dim sExtension As String, sFiltro As String

        eseArchivo = New funGene.clsArchivo
        guardaProyectoComo = False
        If Not CompruebaCapasGrabadas() Then Return False
        sFiltro = funDeclara.APLI_SAPOS_PROYECTO & " (*.mpr_xml)|*.mpr_xml"
        If buscaDir(_miArchivo.PathArchivo, FileAttribute.Directory) = "" OrElse _miArchivo.PathArchivo = "" Then
            sRuta = Me.dirTrabajo
        Else
            sRuta = _miArchivo.PathArchivo
        End If
        cNomBase = _miArchivo.NombreArchivo
        ' When the current file has no extension, the dialog proposes mpr_xml.
        sExtension = If(_miArchivo.ExtensionArchivo = "", "mpr_xml", _miArchivo.ExtensionArchivo)
        eseArchivo = CType(buscaArchivo(False, funGene.funDeclara.APLI_GENE_ITEM_GUARDAR & " " & _
            funDeclara.APLI_SAPOS_PROYECTO & " " & funGene.funDeclara.APLI_GENE_ITEM_PREPOSI_COMO & "...", sRuta, _
            cNomBase, sExtension, sFiltro, 1, False)(0), funGene.clsArchivo)
        ' An empty full name from the dialog leaves the project unchanged and the result False.
        If eseArchivo.NombreCompleto <> "" AndAlso ficheroEscribe(eseArchivo) Then
            _miArchivo = eseArchivo.clonaClase
            guardaProyectoComo = True
        End If
        ChDir(Me.dirTrabajo)

    End Function
    ''' <summary>
    ''' Empties the project and registers the project entry with an empty rectangle. It then names
    ''' the file in the working directory after the default label plus today's date, a name that
    ''' guardaProyecto recognises and turns into Save As.
    ''' </summary>
    Private Sub nuevoProyecto(Optional ByRef bIniApli As Boolean = False)
        Call iniciaClase()
        nuevoItem(Me, Me.Nombre, True, New funGene.clsGeoRectangulo)
        _miArchivo.NombreCompleto = dirTrabajo & funDeclara.APLI_SAPOS_PROYECTO & " " & funGene.funFechas.FechaCadena(Format(Now, "dd/MM/yyyy")) & ".mpr_xml"
        MyBase.Nombre = funDeclara.APLI_SAPOS_PROYECTO & " Sin Nombre"
        Me.DocumentoActivo = 0
        bCambiaProyecto = False 'Indica que no pide guardar cambios si es del mismo tipo
    End Sub

    ''' <summary>
    ''' confirCerrar may clear only this local copy of the change flag, so answering No leaves
    ''' HayCambios as it was.
    ''' </summary>
    Overrides Function sePuedeCerrar() As Boolean
        Dim bCambiosSi As Boolean = Me.compruebaCambios()
        Return confirCerrar(bCambiosSi, sAviso1)
    End Function
    ''' <summary>
    ''' Writes the Proyecto element: first Resumen with the version, dates, names, window, counts,
    ''' active document and selection colour, then the Vistas and Mapas groups. Each group has a
    ''' numero count and one Vista_n or Mapa_n element per array slot from 1. A False from any vista
    ''' or mapa, or an exception, returns False.
    ''' </summary>
    Private Overloads Function SerializaXML(ByRef writer As XmlTextWriter) As Boolean
        Dim oMapa As clsMapa
        Dim oVista As clsVista
        Dim nFor As Integer
        Dim nA As Integer, nR As Integer, nV As Integer, nB As Integer
        Dim fechaEXE As Date

        Try
            writer.WriteComment("Visualizador cartográfico de libre distribución.")
            writer.WriteStartElement("Proyecto")
            writer.WriteStartElement("Resumen")
            ' The executable's last write time goes only into a comment, and DeSerializaXML never
            ' reads comments.
            fechaEXE = IO.File.GetLastWriteTime(Me.eseExe.Location)
            writer.WriteComment(funGene.funDeclara.APLI_GENE_ITEM_VERSION.ToUpperFirst & ": " & Format(fechaEXE, "dd/MM/yyyy HH:mm"))
            ' DeSerializaXML reads this value back as the file version and passes it to each vista
            ' and mapa.
            writer.WriteElementString("version", "3.3.0")
            writer.WriteElementString("fechaCreacion", Format(Me.FechaCreacion, "dd/MM/yyyy"))
            ' The modification date saved is the time of writing, not FechaProyecto.
            writer.WriteElementString("fechaModificacion", Format(Now, "dd/MM/yyyy"))
            writer.WriteElementString("nombreProyecto", Me.Nombre)
            writer.WriteElementString("descripcion", Me.Descripcion)
            writer.WriteElementString("dirCapas", Me.DirCapas)
            writer.WriteStartElement("DocWin")
            writer.WriteElementString("visible", Me.Visible.ToString)
            writer.WriteElementString("X", Me.Left.ToString)
            writer.WriteElementString("Y", Me.Top.ToString)
            writer.WriteElementString("ancho", Me.Width.ToString)
            writer.WriteElementString("alto", Me.Height.ToString)
            writer.WriteEndElement()
            ' DeSerializaXML does not read these two counts; it takes the counts from
            ' Vistas/numero and Mapas/numero.
            writer.WriteElementString("vistas", Me.NumeroVistas.ToString)
            writer.WriteElementString("mapas", Me.NumeroMapas.ToString)
            writer.WriteElementString("docActivo", Me.DocumentoActivo.ToString)
            ' color2ARGB splits the packed colour into its four components, the reverse of
            ' Color.FromArgb in DeSerializaXML.
            color2ARGB(Me.ColorSeleccion, nA, nR, nV, nB)
            writer.WriteStartElement("SelColor")
            writer.WriteElementString("A", nA.ToString)
            writer.WriteElementString("R", nR.ToString)
            writer.WriteElementString("G", nV.ToString)
            writer.WriteElementString("B", nB.ToString)
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.WriteElementString("observa", Me.Observaciones)

            writer.WriteStartElement("Vistas")
            writer.WriteElementString("numero", Me.NumeroVistas.ToString)
            ' The element names Vista_1 onward match the names DeSerializaXML builds with its own
            ' counter from 1.
            For nFor = 1 To misVistas.GetUpperBound(0)
                oVista = misVistas(nFor)
                writer.WriteStartElement("Vista_" & nFor.ToString)
                If Not oVista.SerializaXML(writer) Then Return False
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()

            writer.WriteStartElement("Mapas")
            writer.WriteElementString("numero", Me.NumeroMapas.ToString)
            For nFor = 1 To misMapas.GetUpperBound(0)
                oMapa = misMapas(nFor)
                writer.WriteStartElement("Mapa_" & nFor.ToString)
                If Not oMapa.SerializaXML(writer) Then Return False
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
            writer.WriteEndElement()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

End Class

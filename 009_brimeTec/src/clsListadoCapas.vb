' Keeps an ordered list of layer records (clsInfoCapa) together with a file descriptor
' (clsArchivo), and saves and loads both as one XML file. Both constructors call iniciaClase for
' defaults; the file constructor then reads through ficheroLeeXML, which loads the document and
' passes it to DeSerializaXML, whose element paths mirror what SerializaXML writes under a root
' named after the file name with spaces turned into underscores. guardar writes to the current
' path or falls back to guardarComo, which asks the user for a target. After a successful read or
' write, the descriptor is cloned into miArchivo and HayCambios is cleared.
Imports funTrasero.funInfoMeta
Imports funTrasero.clsInfoArchivo
Imports funSuiteCH
Imports funSuiteCH.funIO
Imports funGene.funDeclara
Imports System.IO
Imports System.Drawing
Imports funGene
Imports funGene.clsGeo
Imports funGDI.clsTransfGeo
Public Class clsListadoCapas
    Implements funGene.funDeclara.IConArchivoSerializable
    ' Clase que permitira definir que conjunto de capas pudieran estar encapsulados para abrirse.
    ' miArchivo guarda la informacion de donde cuelga en el arbol el listado de capas.
    ' Eso ha condicionado en la propia interface.
    Private nId As Integer 'identificador
    ''' <summary>
    ''' Descripcion, Fecha, Filtro and Nombre read and write through this object, so it must not be
    ''' Nothing; iniciaClase creates it in both constructors.
    ''' </summary>
    Private miArchivo As clsArchivo
    Private sVersion As String
    Private bHayCambios As Boolean
    ''' <summary>
    ''' List order is the order in which layers are written as Capa_1..Capa_n.
    ''' </summary>
    Private listaInfoEles As List(Of clsInfoCapa)

    ''' <summary>
    ''' The new IDE is the last element's IDE plus one, not the highest IDE: with IDEs 1, 5, 2 the
    ''' new layer gets 3, which duplicates nothing only if the list was renumbered first. The result
    ''' is always True.
    ''' </summary>
    Public Function addCapa(ByVal laCapa As clsInfoCapa) As Boolean
        If listaInfoEles.Count > 0 Then
            laCapa.IDE = listaInfoEles.Item(listaInfoEles.Count - 1).IDE + 1
        Else
            laCapa.IDE = 1
        End If
        listaInfoEles.Add(laCapa)
        Return True
    End Function
    Public Function Count() As Integer
        Return listaInfoEles.Count
    End Function
    ''' <summary>
    ''' If the layer is not in the list, nothing is removed, but the IDEs are still renumbered;
    ''' removing IDE 2 from 1,2,3 leaves 1,2.
    ''' </summary>
    Public Function removeCapa(ByVal laCapa As clsInfoCapa) As Boolean
        listaInfoEles.Remove(laCapa)
        Return renumeraCapas()
    End Function
    ''' <summary>
    ''' Overwrites every IDE with its position, 1..n, in the current list order, whatever value it
    ''' held before.
    ''' </summary>
    Public Function renumeraCapas() As Boolean

        Dim nCont As Integer = 0
        For Each oCapa As clsInfoCapa In listaInfoEles
            nCont += 1
            oCapa.IDE = nCont
        Next
        Return True
    End Function
    ''' <summary>
    ''' Sorting and then renumbering closes gaps: IDEs 3,7,5 sort to 3,5,7 and become 1,2,3.
    ''' List.Sort is unstable, so layers with equal IDEs may swap.
    ''' </summary>
    Public Function reordenaCapasIDE() As Boolean
        listaInfoEles.Sort(Function(x, y) x.IDE.CompareTo(y.IDE))
        Return renumeraCapas()
    End Function
    ''' <summary>
    ''' After the sort the IDEs are renumbered, so IDE order follows alphabetical name order.
    ''' </summary>
    Public Function reordenaCapasNombre() As Boolean
        listaInfoEles.Sort(Function(x, y) x.Nombre.CompareTo(y.Nombre))
        Return renumeraCapas()
    End Function
    ''' <summary>
    ''' The replacing layer keeps its own IDE; no renumbering is done. An index outside 0..Count-1
    ''' throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Function sustituyeCapa(ByVal nIndex As Integer, ByVal laCapa As clsInfoCapa) As Boolean
        listaInfoEles.Item(nIndex) = laCapa
        Return True
    End Function
#Region "gets y sets"
    ''' <summary>
    ''' The getter hands out the internal list itself, so a caller's changes alter what SerializaXML
    ''' writes.
    ''' </summary>
    Property LasCapas As List(Of clsInfoCapa)
        Get
            Return Me.listaInfoEles
        End Get
        Set(value As List(Of clsInfoCapa))
            Me.listaInfoEles = value
        End Set
    End Property
    ReadOnly Property HayCapas() As Boolean
        Get
            Return listaInfoEles.Count > 0
        End Get
    End Property
#Region "implementacion de la interface IConArchivoSerializable"
#Region "clsInfoArchivoNoSerializable"
    Property Archivo() As clsArchivo Implements funGene.funDeclara.IConArchivoSerializable.Archivo
        Get
            Return Me.miArchivo
        End Get
        Set(value As clsArchivo)
            Me.miArchivo = value
        End Set
    End Property

    ''' <summary>
    ''' This and the other descriptor properties below forward to miArchivo; this class stores only
    ''' IDE, version and the change flag itself.
    ''' </summary>
    Property Descripcion() As String Implements funGene.funDeclara.IConArchivoSerializable.Descripcion
        Get
            Return Me.miArchivo.Descripcion
        End Get
        Set(value As String)
            Me.miArchivo.Descripcion = value
        End Set
    End Property

    Property Fecha() As Date Implements funGene.funDeclara.IConArchivoSerializable.Fecha
        Get
            Return Me.miArchivo.Fecha
        End Get
        Set(value As Date)
            Me.miArchivo.Fecha = value
        End Set
    End Property

    Property Filtro() As String Implements funGene.funDeclara.IConArchivoSerializable.Filtro
        Get
            Return Me.miArchivo.Filtro
        End Get
        Set(value As String)
            Me.miArchivo.Filtro = value
        End Set
    End Property

    ''' <summary>
    ''' None of the list methods above set this flag; the file methods only clear it after a
    ''' successful read or write.
    ''' </summary>
    Property HayCambios() As Boolean Implements funGene.funDeclara.IConArchivoSerializable.HayCambios
        Get
            Return Me.bHayCambios
        End Get
        Set(value As Boolean)
            bHayCambios = value
        End Set
    End Property


    Property IDE() As Integer Implements funGene.funDeclara.IConArchivoSerializable.IDE
        Get
            Return nId
        End Get
        Set(value As Integer)
            nId = value
        End Set
    End Property

    Property Nombre() As String Implements funGene.funDeclara.IConArchivoSerializable.Nombre
        Get
            Return miArchivo.Nombre
        End Get
        Set(value As String)
            miArchivo.Nombre = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to "3.3.0" from iniciaClase and is written to and read back from the "version"
    ''' element.
    ''' </summary>
    Public Property Version As String
        Get
            Return sVersion
        End Get
        Set(value As String)
            sVersion = value

        End Set
    End Property
#End Region
#End Region
#End Region

    Public Sub New()
        iniciaClase()
    End Sub
    ''' <summary>
    ''' If reading fails, iniciaClase runs again to discard anything partly loaded, such as layers
    ''' added before an error. ficheroLeeXML has already shown a warning.
    ''' </summary>
    Public Sub New(ByVal oArchivo As clsArchivo)
        Me.New()
        If Not ficheroLeeXML(oArchivo) Then
            'si no hay fichero, o si esta vacio, teniendo en cuenta de que es un fichero auxiliar
            ' arranco la clase "vacia"
            Me.iniciaClase()
            Return
        End If
    End Sub
    Public Function clonaClase() As clsListadoCapas
        Dim oNuevo As New clsListadoCapas
        oNuevo.copiaClase(Me)
        Return oNuevo
    End Function
    ''' <summary>
    ''' Clones the descriptor and each layer, so the copy shares no layer objects with the source.
    ''' The list is cleared first, so calling this on a filled instance replaces its contents. The
    ''' source's miArchivo must not be Nothing.
    ''' </summary>
    Public Sub copiaClase(ByVal oClaseOri As clsListadoCapas)

        Me.nId = oClaseOri.nId
        Me.miArchivo = oClaseOri.miArchivo.clonaClase()
        Me.sVersion = oClaseOri.sVersion
        Me.bHayCambios = oClaseOri.bHayCambios
        Me.listaInfoEles.Clear()
        For Each oCapa As clsInfoCapa In oClaseOri.listaInfoEles
            Me.listaInfoEles.Add(oCapa.clonaClase())
        Next
    End Sub
    ''' <summary>
    ''' Resets every field; Fecha takes the current time, and the list is a new empty one.
    ''' </summary>
    Protected Sub iniciaClase()
        nId = 0
        miArchivo = New clsArchivo
        miArchivo.Fecha = Now
        miArchivo.Descripcion = "Listado de capas"
        sVersion = "3.3.0"
        bHayCambios = False
        listaInfoEles = New List(Of clsInfoCapa)
    End Sub
#Region "serializacion xml"
    ''' <summary>
    ''' A missing element leaves the current value untouched. Layers are appended to the existing
    ''' list, not put in its place. Any exception, such as non-numeric text in "id" or "numero"
    ''' failing conversion, returns False.
    ''' </summary>
    Public Function DeSerializaXML(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As System.Xml.XmlDocument) As Boolean Implements IConArchivoSerializable.DeSerializaXML
        Try
            Dim i, nNumCapas As Integer
            Dim xmlnodo As System.Xml.XmlNode
            Dim sCabeceraCapa As String

            ' With cabecera "Mis_Capas" the prefix becomes "/Mis_Capas/Listado/", matching the
            ' root and Listado elements that ficheroEscribeXML and SerializaXML write.
            cabecera = "/" + cabecera + "/" + "Listado" + "/"
            xmlnodo = doc.SelectSingleNode(cabecera + "id")
            If (Not xmlnodo Is Nothing) Then
                Me.IDE = xmlnodo.InnerXml
            End If
            xmlnodo = doc.SelectSingleNode(cabecera + "nombre")
            If (Not xmlnodo Is Nothing) Then
                Me.Nombre = xmlnodo.InnerText
            End If
            xmlnodo = doc.SelectSingleNode(cabecera + "path")
            If (Not xmlnodo Is Nothing) Then
                Me.Archivo.NombreCompleto = xmlnodo.InnerText
            End If
            xmlnodo = doc.SelectSingleNode(cabecera + "descri")
            If (Not xmlnodo Is Nothing) Then
                Me.Descripcion = xmlnodo.InnerText
            End If
            xmlnodo = doc.SelectSingleNode(cabecera + "fecha")
            If (Not xmlnodo Is Nothing) Then
                ' Parses the day/month/year text that SerializaXML writes with "dd/MM/yyyy".
                Me.Fecha = funGene.funFechas.LeeFechaDiaMesAnyo(xmlnodo.InnerXml)
            End If
            xmlnodo = doc.SelectSingleNode(cabecera + "version")
            If (Not xmlnodo Is Nothing) Then
                Me.Version = xmlnodo.InnerText
            End If
            xmlnodo = doc.SelectSingleNode(cabecera + "Capas/numero")
            If (Not xmlnodo Is Nothing) Then
                nNumCapas = xmlnodo.InnerXml
            Else
                nNumCapas = 0
            End If
            ' A layer whose own read fails is skipped without failing the whole list: with numero
            ' 3 and a bad Capa_2, two layers are loaded.
            For i = 1 To nNumCapas
                Dim oCapa As New clsInfoCapa
                sCabeceraCapa = cabecera + "Capas/Capa_" + i.ToString() + "/"
                If oCapa.DeSerializaXML(nVersion, sCabeceraCapa, doc) Then
                    listaInfoEles.Add(oCapa)
                End If
            Next
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Every runtime error jumps to fallo through On Error, including a failed delete or a bad root
    ''' element name. Any existing file is deleted before the new one is written.
    ''' </summary>
    Private Function ficheroEscribeXML(ByVal eseArchivo As clsArchivo) As Boolean
        Dim bOk As Boolean = False
        On Error GoTo fallo
        If Not funGene.buscaDir(eseArchivo.NombreCompleto) = "" Then
            Kill(eseArchivo.NombreCompleto)
        End If

        Dim miXML As Xml.XmlTextWriter = New Xml.XmlTextWriter(eseArchivo.NombreCompleto, Nothing)
        Dim cadena As String
        ' The root name must equal the cabecera that ficheroLeeXML builds from the same file name,
        ' or the paths in DeSerializaXML will not match.
        cadena = eseArchivo.NombreArchivo.Replace(" ", "_")

        miXML.Formatting = Xml.Formatting.Indented
        miXML.Indentation = 4

        miXML.WriteStartDocument()
        miXML.WriteStartElement(cadena)
        If Not SerializaXML(miXML) Then
            GoTo fallo
        End If
        miXML.WriteEndElement()
        miXML.WriteEndDocument()
        miXML.Flush()
        miXML.Close()
        ' Once the file is written, the target descriptor takes this list's metadata and the
        ' current time, and its clone becomes miArchivo, so later guardar calls go to this path.
        eseArchivo.Nombre = Me.Nombre
        eseArchivo.Descripcion = Me.Descripcion
        eseArchivo.Filtro = Me.Filtro
        eseArchivo.Fecha = Now
        Me.Archivo = eseArchivo.clonaClase()
        Me.HayCambios = False
        bOk = True
' Reached on both success and failure; the writer is closed here only on failure, because the
' success path has already closed it.
fallo:
        If Not bOk AndAlso miXML IsNot Nothing Then miXML.Close()
        miXML = Nothing
        If Not bOk Then
            MessageBox.Show(APLI_GENE_AVISO32 & " " & eseArchivo.NombreArchivo & ".", APLI_GENE_AVISO33, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        Return bOk
    End Function
    ''' <summary>
    ''' Returns False and shows a warning if the file is not found, cannot be parsed or does not
    ''' deserialize. Setting XmlResolver to Nothing keeps the reader from resolving external
    ''' references.
    ''' </summary>
    Public Function ficheroLeeXML(ByVal eseArchivo As clsArchivo) As Boolean

        Dim miDoc As New Xml.XmlDocument
        Dim cabecera As String
        Dim miXML As Xml.XmlTextReader = Nothing
        Dim bOk As Boolean = False
        If (funGene.buscaDir(eseArchivo.NombreCompleto) = "") Then
            ' está vacio
            GoTo fallo
        End If
        miXML = New Xml.XmlTextReader(eseArchivo.NombreCompleto)
        miXML.XmlResolver = Nothing
        Try
            miDoc.Load(miXML)
            miXML.Close()
        Catch ex As Exception
            miXML.Close()
            GoTo fallo
        End Try
        Try
            cabecera = eseArchivo.NombreArchivo.Replace(" ", "_")
            If Not DeSerializaXML(1, cabecera, miDoc) Then
                GoTo fallo
            End If
        Catch ex As Exception
            GoTo fallo
        End Try
        ' Values just loaded are copied into the descriptor, whose clone then replaces miArchivo,
        ' so the "path" read from XML gives way to the file actually opened. Fecha is set
        ' afterwards to what funGene.dameLaFecha returns for that path; the clone does not share
        ' it, so eseArchivo keeps the date from the XML.
        eseArchivo.Nombre = Me.Nombre
        eseArchivo.Descripcion = Me.Descripcion
        eseArchivo.Filtro = Me.Filtro
        eseArchivo.Fecha = Me.Fecha
        Me.Archivo = eseArchivo.clonaClase()
        Me.Fecha = funGene.dameLaFecha(eseArchivo.NombreCompleto)
        Me.HayCambios = False
        bOk = True
fallo:
        miXML = Nothing
        If Not bOk Then
            MessageBox.Show(APLI_GENE_AVISO31 & " " & eseArchivo.NombreCompleto & ".", APLI_GENE_AVISO34, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        Return bOk
    End Function
    ''' <summary>
    ''' A descriptor with an empty path, or one buscaDir cannot find, goes through guardarComo so
    ''' the user picks a target; otherwise the file is overwritten in place.
    ''' </summary>
    Public Function guardar() As Boolean Implements funGene.funDeclara.IConArchivoSerializable.guardar
        If (Me.Archivo.NombreCompleto = "") OrElse funGene.buscaDir(Me.Archivo.NombreCompleto) = "" Then
            Return Me.guardarComo()
        Else
            Return ficheroEscribeXML(Archivo)
        End If
    End Function
    ''' <summary>
    ''' The dialog starts in the current file's folder if buscaDir finds it, else in the working
    ''' directory. The first returned entry is used, and an empty NombreCompleto counts as a cancel
    ''' and returns False. The working directory captured at entry is restored whatever the outcome.
    ''' </summary>
    Public Function guardarComo() As Boolean
        Dim sDirActual As String = funGene.dirActual()
        Dim sDirOri As String = ""
        Dim oArchivo As New clsArchivo
        Dim bOk As Boolean = False
        If funGene.buscaDir(Me.Archivo.PathArchivo) = "" Then
            sDirOri = funGene.dirActual()
        Else
            sDirOri = Me.Archivo.PathArchivo()
        End If
        oArchivo = funGene.buscaArchivo(False, funGene.funDeclara.APLI_GENE_ITEM_GUARDAR & " " & funGene.funDeclara.APLI_GENE_ITEM_ARCHIVO & " " & funGene.funDeclara.APLI_GENE_ITEM_PREPOSI_COMO & "...", sDirOri, Me.Nombre, funInfoMeta.sExtensionInfo, funInfoMeta.sFiltroLista, 1, False)(0)
        If Not (oArchivo.NombreCompleto = "") Then
            'ahora escribo el fichero
            If ficheroEscribeXML(oArchivo) Then
                bOk = True
            End If
        End If
        ChDir(sDirActual)
        Return bOk
    End Function
    Public Function sePuedeCerrar() As Boolean Implements funGene.funDeclara.IConArchivoSerializable.sePuedeCerrar

    End Function
    ''' <summary>
    ''' With two layers it writes Listado with id, nombre, path, descri, fecha and version, then
    ''' Capas holding numero=2, Capa_1 and Capa_2. If a layer fails, it returns False with elements
    ''' left open, and ficheroEscribeXML then takes its failure path.
    ''' </summary>
    Public Function SerializaXML(ByRef writer As System.Xml.XmlTextWriter) As Boolean Implements IConArchivoSerializable.SerializaXML
        Try

            Dim i As Integer
            Dim oInfoCapa As clsInfoCapa

            writer.WriteComment("Listado de capas con sus metadatos.")
            writer.WriteStartElement("Listado")
            writer.WriteElementString("id", Me.IDE.ToString())
            writer.WriteElementString("nombre", Me.Nombre)
            writer.WriteElementString("path", Me.miArchivo.NombreCompleto)
            writer.WriteElementString("descri", Me.Descripcion)
            writer.WriteElementString("fecha", Format(Me.Fecha, "dd/MM/yyyy"))
            writer.WriteElementString("version", sVersion)
            writer.WriteStartElement("Capas")
            writer.WriteElementString("numero", listaInfoEles.Count)
            For i = 0 To Me.listaInfoEles.Count - 1
                oInfoCapa = Me.listaInfoEles.Item(i)
                writer.WriteStartElement("Capa_" + (i + 1).ToString())
                If Not oInfoCapa.SerializaXML(writer) Then
                    Return False
                End If
                writer.WriteEndElement() ' Capa_
            Next
            writer.WriteEndElement() ' Capas
            writer.WriteEndElement() ' </Listado>
        Catch ex As Exception
            Return False
        End Try
        Return True

    End Function
#End Region
End Class

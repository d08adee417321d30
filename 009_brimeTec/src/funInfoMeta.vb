' Saves and restores layer descriptions and layer filters as XML files placed beside each layer's
' data file. creaInfoCapa writes a PropiedadesCapa document whose body comes from the layer's own
' SerializaXML. cargaInfoCapa reads that document back, creates the layer class named by its
' tipoCapa node and lets DeSerializaXML fill it. creaFiltroCapa writes a FiltroCapa document
' holding a criterion, a field and a numbered list of values, which modificaFiltroCapa later turns
' into a filter clause on a shape layer. Readers fail silently by returning Nothing or False,
' while writers show a warning.
Imports System.Xml

Imports funGene
Imports funGene.funGene
Imports funGene.funDeclara

Imports funGene.funCadenas
Imports funGene.funMates
Imports funGene.funMisce

Imports funCapas.TipoDatoTabla
Imports funCapas.TipoCapa

Imports funTrasero.funTrasero

Public Module funInfoMeta
    '***************************
    ' Tag-> Metadata  Meta-> XML
    '***************************

    Public sExtensionInfo As String = "info_xml"
    ''' <summary>
    ''' Derived names: the list file is ListadoCapas.info_xml, and the file-dialog filter matches
    ''' *.info_xml.
    ''' </summary>
    Public sArchivoListaCapas As String = "ListadoCapas." & sExtensionInfo
    Public sFiltroLista As String = "Listado (*." & sExtensionInfo & ")|*." & sExtensionInfo

    Public Function cargaInfoCapa(ByVal eseArchivo As clsArchivo, ByRef misCampos As ArrayList) As clsCapa
        'esta funcion carga un XML con todas las carac de la capa
        Dim lasCarac As New Xml.XmlDocument
        Dim nodo As Xml.XmlNode
        Dim XmlTextReaderFichero As Xml.XmlTextReader = Nothing

        cargaInfoCapa = Nothing

        Dim bCorrecto As Boolean = False
        Dim elTipoCapa As TipoCapa

        ' A missing file returns Nothing without trying to open it.
        If buscaDir(eseArchivo.NombreCompleto, FileAttribute.Normal) = "" Then Exit Function

        XmlTextReaderFichero = New XmlTextReader(eseArchivo.NombreCompleto)
        ' With no resolver, external DTDs and entities referenced by the file are not fetched
        ' while loading.
        XmlTextReaderFichero.XmlResolver = Nothing
        Try
            ' The reader is closed in both branches before any further work, so the file is
            ' released even when the XML is malformed; in that case the function returns Nothing.
            lasCarac.Load(XmlTextReaderFichero)
            XmlTextReaderFichero.Close()
        Catch autoError As Exception
            XmlTextReaderFichero.Close()
            Exit Function
        End Try

        Try
            Dim cad As String = "/PropiedadesCapa/"

            'tipo de capa
            nodo = lasCarac.SelectSingleNode(cad & "tipoCapa")
            If Not (nodo Is Nothing) Then
                ' The node text is converted implicitly to the TipoCapa enumeration. If the node
                ' is missing, elTipoCapa keeps its default value.
                elTipoCapa = nodo.InnerXml
            End If

            ' Each known layer type maps to one concrete layer class; any other value leaves the
            ' result Nothing.
            Select Case elTipoCapa
                Case TipoCapa.tipoShape
                    cargaInfoCapa = New clsCapaShape
                Case TipoCapa.tipoDXF
                    cargaInfoCapa = New clsCapaDxf
                Case TipoCapa.tipoGrafo
                    cargaInfoCapa = New clsCapaGrafo
                Case TipoCapa.tipoDirectorio
                    cargaInfoCapa = New clsCapaDir
                Case TipoCapa.tipoRaster
                    cargaInfoCapa = New clsCapaRaster
                Case TipoCapa.tipoImagen
                    cargaInfoCapa = New clsCapaImagen
                Case TipoCapa.tipoWrapper
                    cargaInfoCapa = New clsCapaWrapper
                Case Else
                    Exit Function
            End Select

            ' Reset before DeSerializaXML, which receives it ByRef and may fill it with the
            ' layer's fields.
            misCampos = Nothing
            ' Nodes are looked up under /PropiedadesCapa/, matching the root written by
            ' creaInfoCapa. A successfully loaded layer starts hidden.
            If Not cargaInfoCapa.DeSerializaXML(numVersion("3.2.0"), cad, lasCarac, misCampos) Then Exit Try
            cargaInfoCapa.Visible = False

            bCorrecto = True

        Catch autoerror As Exception

        End Try

        XmlTextReaderFichero = Nothing

        ' A False from DeSerializaXML or any exception after the object was created discards the
        ' partly loaded layer, so the caller gets Nothing.
        If Not bCorrecto Then cargaInfoCapa = Nothing

    End Function

    Public Function creaInfoCapa(ByVal laCapa As clsCapa) As Boolean
        ' The description file uses the layer file's base name with the info_xml extension, the
        ' same file cargaInfoCapa expects when handed that name.
        Dim elArchivoXML As New clsArchivo(laCapa.Archivo.NombreSinExtension & "." & sExtensionInfo)

        Dim Correcto As Boolean = False

        Dim raiz As String

        '---- Crear docuemnto XML
        Dim ArchiXML As XmlTextWriter

        ' A layer with no file name writes nothing, so Correcto stays False and the warning below
        ' is shown.
        If laCapa.Archivo.NombreCompleto <> "" Then
            Try
                ' An existing file is deleted first so the writer always starts from an empty
                ' file.
                If buscaDir(elArchivoXML.NombreCompleto, FileAttribute.Normal) <> "" Then
                    Kill(elArchivoXML.NombreCompleto)
                End If

                ArchiXML = New XmlTextWriter(elArchivoXML.NombreCompleto, Nothing)

                raiz = "PropiedadesCapa"
                ArchiXML.Formatting = Xml.Formatting.Indented      ' Formato
                ArchiXML.Indentation = 4               ' Identacion
                ArchiXML.WriteStartDocument()
                ArchiXML.WriteStartElement(raiz)

                '----> Seccion general
                If Not laCapa.SerializaXML(ArchiXML) Then Exit Try

                ' If SerializaXML returns False, Exit Try skips closing the root and flushing.
                ' Correcto then stays False, and the writer is closed after the block.
                ArchiXML.WriteEndElement()
                ArchiXML.WriteEndDocument()
                ArchiXML.Flush()
                ArchiXML.Close()
                Correcto = True

            Catch ex As Exception
                Correcto = False
            End Try
        End If

        If Not Correcto AndAlso ArchiXML IsNot Nothing Then ArchiXML.Close()
        ArchiXML = Nothing

        If Not Correcto Then
            ' Any failure shows a warning naming the file, and the result is also returned to the
            ' caller.
            MessageBox.Show(APLI_GENE_AVISO32 & " " & elArchivoXML.NombreArchivo & ".", APLI_GENE_AVISO33, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        Return Correcto

    End Function

    Public Function creaFiltroCapa(ByRef laCapa As clsCapaShape, ByVal laLista As List(Of String), _
                                   ByVal sCampo As String, ByVal sCadenaFiltro As String) As Boolean
        ' Filter files use the layer file's base name with a filtro_xml extension, which
        ' modificaFiltroCapa reads back.
        Dim elArchivoXML As New clsArchivo(laCapa.Archivo.NombreSinExtension & ".filtro_xml")

        Dim Correcto As Boolean = False

        Dim raiz As String

        '---- Crear docuemnto XML
        Dim ArchiXML As XmlTextWriter

        If laCapa.Archivo.NombreCompleto <> "" Then
            Try
                If buscaDir(elArchivoXML.NombreCompleto, FileAttribute.Normal) <> "" Then
                    Kill(elArchivoXML.NombreCompleto)
                End If

                ArchiXML = New XmlTextWriter(elArchivoXML.NombreCompleto, Nothing)

                raiz = "FiltroCapa"
                ArchiXML.Formatting = Xml.Formatting.Indented      ' Formato
                ArchiXML.Indentation = 4               ' Identacion
                ArchiXML.WriteStartDocument()
                ArchiXML.WriteStartElement(raiz)

                '----> Seccion general
                ArchiXML.WriteComment("Criterio original para filtrar la capa")
                ArchiXML.WriteElementString("criterio", sCadenaFiltro)
                ArchiXML.WriteComment("Campo para filtrar la capa")
                ArchiXML.WriteElementString("campo", sCampo)
                ArchiXML.WriteComment("Valores del campo [" & sCampo & "] con los que se aplica el filtro")
                ArchiXML.WriteStartElement("Valores")
                ' Values are stored as a count followed by elements valor_1..valor_n. For example,
                ' the list {"A", "B"} writes numero 2, valor_1 A and valor_2 B.
                Dim num As Integer = laLista.Count
                ArchiXML.WriteElementString("numero", num.ToString)
                For n As Integer = 1 To num
                    ArchiXML.WriteElementString("valor_" & n.ToString, laLista(n - 1))
                Next
                ArchiXML.WriteEndElement()

                ArchiXML.WriteEndElement()
                ArchiXML.WriteEndDocument()
                ArchiXML.Flush()
                ArchiXML.Close()
                Correcto = True

            Catch ex As Exception
                Correcto = False
            End Try
        End If

        If Not Correcto AndAlso ArchiXML IsNot Nothing Then ArchiXML.Close()
        ArchiXML = Nothing

        If Not Correcto Then
            MessageBox.Show(APLI_GENE_AVISO32 & " " & elArchivoXML.NombreArchivo & ".", APLI_GENE_AVISO33, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        Return Correcto

    End Function

    Public Function modificaFiltroCapa(ByRef laCapa As clsCapaShape) As Boolean
        Dim lasCarac As New Xml.XmlDocument
        Dim elArchivoXML As New clsArchivo(laCapa.Archivo.NombreSinExtension & ".filtro_xml")
        Dim nodo As Xml.XmlNode
        Dim XmlTextReaderFichero As Xml.XmlTextReader = Nothing
        ' "*" marks that no stored criterion was found; it is replaced, not extended, when the
        ' value clause is built.
        Dim sCampo As String, sClausula As String = "*"
        Dim laLista As New List(Of String)
        Dim n As Integer, num As Integer
        Dim sValor As String

        modificaFiltroCapa = False

        If buscaDir(elArchivoXML.NombreCompleto, FileAttribute.Normal) = "" Then Exit Function

        XmlTextReaderFichero = New XmlTextReader(elArchivoXML.NombreCompleto)
        XmlTextReaderFichero.XmlResolver = Nothing

        Try
            lasCarac.Load(XmlTextReaderFichero)
            XmlTextReaderFichero.Close()

        Catch ex As Exception
            XmlTextReaderFichero.Close()
            Exit Function
        End Try


        Try
            Dim cad1 As String = "/FiltroCapa/"
            Dim cad2 As String

            sCampo = ""
            nodo = lasCarac.SelectSingleNode(cad1 & "criterio")
            If Not (nodo Is Nothing) Then
                ' The criterion goes through leeCadenaXML, while the field name is taken raw from
                ' InnerXml and each value from InnerText.
                sClausula = leeCadenaXML(nodo.InnerXml)
            End If

            nodo = lasCarac.SelectSingleNode(cad1 & "campo")
            If Not (nodo Is Nothing) Then
                sCampo = nodo.InnerXml
            End If

            ' When the field is empty or not in the layer's table, FiltroTabla is left unchanged
            ' and the function still returns True.
            If sCampo <> "" AndAlso laCapa.TablaCapa.existeCampo(sCampo) Then
                laLista.Clear()
                'ahora buscamos los valores que estan en el filtro
                cad2 = cad1 & "Valores/"
                nodo = lasCarac.SelectSingleNode(cad2 & "numero")
                If Not (nodo Is Nothing) Then
                    ' A non-numeric count throws and is caught below, returning False. Missing
                    ' valor_n entries are skipped in the loop.
                    num = CInt(nodo.InnerXml)
                Else
                    num = 0
                End If

                For n = 1 To num
                    nodo = lasCarac.SelectSingleNode(cad2 & "valor_" & n.ToString)
                    If Not (nodo Is Nothing) Then
                        sValor = nodo.InnerText
                        laLista.Add(sValor)
                    End If
                Next

                If laLista.Count > 0 Then
                    If sClausula = "*" Then
                        sClausula = "( "
                    Else
                        sClausula = sClausula & " AND ( "
                    End If
                    For Each sValor In laLista
                        ' Each value is quoted, with embedded single quotes doubled. With field
                        ' TIPO, values A and O'K, and no criterion, the text is "( TIPO = 'A' OR
                        ' TIPO = 'O''K' OR " before the trim below.
                        sClausula = sClausula & sCampo & " = '" & sValor.Replace("'", "''") & "' OR "
                    Next
                    ' Removing the last four characters drops the trailing " OR ", giving "( TIPO
                    ' = 'A' OR TIPO = 'O''K' )". A stored criterion C instead yields "C AND ( ...
                    ' )".
                    sClausula = sClausula.Substring(0, sClausula.Length - 4) & " )"
                    laCapa.FiltroTabla = sClausula
                End If
            End If

            ' True means the file was read without exceptions, whether or not the filter was
            ' changed.
            modificaFiltroCapa = True

        Catch ex As Exception

        End Try
        XmlTextReaderFichero = Nothing

    End Function

End Module

' Keeps a project object that XmlSerializer writes to and reads from XML. clsPerfil holds ranges,
' two file references and a step value, and deep-copies itself through clonaClase and copiaClase.
' clsProyectoGenera3D extends clsProyecto with step sizes, a rectangle, a list of clsPerfil and
' three clsCapaShape slots. Loading deserializes into a temporary instance, repairs its stored
' paths against the loaded file's folder, then copies everything into the current instance with
' copiaClase. Opening, creating and closing first pass through confirCerrar, which can save
' unsaved changes by calling guardaProyecto.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports funGene
Imports funGene.funGene
Imports funGene.funDeclara
Imports funGene.clsArchivo
Imports funGene.clsGeoRectangulo
Imports brimeTec
Imports brimeTec.funDeclara
''' <summary>
''' Public fields and a public parameterless constructor let XmlSerializer write and rebuild each
''' item of misPerfiles.
''' </summary>
<Serializable()> _
Public Class clsPerfil
    Public PapelDesde As Single
    Public PapelHasta As Single
    Public XDesde As Double
    Public YDesde As Double
    Public XHasta As Double
    Public YHasta As Double
    Public PapelArriba As Single
    Public PapelAbajo As Single
    Public CotaArriba As Single
    Public CotaAbajo As Single
    ''' <summary>
    ''' iniciaClase sets this to 25, while every other numeric field starts at 0.
    ''' </summary>
    Public PasoSondeo As Integer
    Public ArchiSHP As clsArchivo
    Public ArchiMDB As clsArchivo

    Public Sub New()
        iniciaClase()
    End Sub
    ''' <summary>
    ''' The copy gets its own clones of ArchiSHP and ArchiMDB, so editing the copy's file references
    ''' does not touch the source.
    ''' </summary>
    Public Function clonaClase() As clsPerfil
        Dim oClase As New clsPerfil
        oClase.copiaClase(Me)
        Return oClase
    End Function
    ''' <summary>
    ''' The source's ArchiSHP and ArchiMDB must not be Nothing, because clonaClase is called on both
    ''' with no check.
    ''' </summary>
    Public Sub copiaClase(ByVal oClaseOri As clsPerfil)
        ArchiSHP = oClaseOri.ArchiSHP.clonaClase
        ArchiMDB = oClaseOri.ArchiMDB.clonaClase
        PapelDesde = oClaseOri.PapelDesde
        XDesde = oClaseOri.XDesde
        YDesde = oClaseOri.YDesde
        PapelHasta = oClaseOri.PapelHasta
        XHasta = oClaseOri.XHasta
        YHasta = oClaseOri.YHasta
        PapelArriba = oClaseOri.PapelArriba
        CotaArriba = oClaseOri.CotaArriba
        PapelAbajo = oClaseOri.PapelAbajo
        CotaAbajo = oClaseOri.CotaAbajo
        PasoSondeo = oClaseOri.PasoSondeo
    End Sub
    ''' <summary>
    ''' Both file references start as new clsArchivo objects, so a default instance can be passed to
    ''' copiaClase.
    ''' </summary>
    Private Sub iniciaClase()
        ArchiSHP = New clsArchivo
        ArchiMDB = New clsArchivo
        PapelDesde = 0
        XDesde = 0
        YDesde = 0
        PapelHasta = 0
        XHasta = 0
        YHasta = 0
        PapelArriba = 0
        CotaArriba = 0
        PapelAbajo = 0
        CotaAbajo = 0
        PasoSondeo = 25

    End Sub

End Class
<Serializable()> _
Public Class clsProyectoGenera3D
    Inherits clsProyecto
    ''' <summary>
    ''' meteCapa fills these with the full file name of clsCapaShape slots 1 and 2, and ficheroLee
    ''' blanks them when buscaDir returns an empty string for them.
    ''' </summary>
    Public nombreCapa1 As String
    Public nombreCapa2 As String
    ''' <summary>
    ''' guardaProyectoComo uses this folder when _miArchivo has no usable path, and ficheroLee
    ''' replaces it with the loaded file's folder when buscaDir returns an empty string for it.
    ''' </summary>
    Public oDirZona As String = ""
    ''' <summary>
    ''' iniciaClase sets PasoMalla to 25 and starts PasoDef and PasoCon equal to it.
    ''' </summary>
    Public PasoMalla As Integer
    Public PasoDef As Integer
    Public PasoCon As Integer
    Public miRect As clsGeoRectangulo
    ''' <summary>
    ''' XmlArrayItem gives the element type of the untyped ArrayList, so it serializes as
    ''' MisPerfiles with Perfil children and deserializes back to clsPerfil objects.
    ''' </summary>
    <XmlArray("MisPerfiles"), _
     XmlArrayItem("Perfil", GetType(clsPerfil))> _
    Public misPerfiles As ArrayList

    ''' <summary>
    ''' XmlSerializer writes only public members, so these three objects are never saved; only
    ''' nombreCapa1, nombreCapa2 and ArchiCuerpos record their files.
    ''' </summary>
    Private _miCapa1 As clsCapaShape = Nothing
    Private _miCapa2 As clsCapaShape = Nothing
    Private _miCapa3 As clsCapaShape = Nothing
    ''' <summary>
    ''' These two are saved and restored only as the full-name strings exposed by ArchiContactos and
    ''' ArchiCuerpos.
    ''' </summary>
    Private oArchiContac As clsArchivo
    Private oArchiCuerpo As clsArchivo

    Private APLI_XML_PROYECTO As String = "Proyecto XML"
    Private APLI_XML_FILTROPROYECTO As String = "Archivos de proyecto (*.xml)|*.xml"
    Private sAviso1 As String = APLI_GENE_AVISO80 & "." & vbCrLf & APLI_GENE_AVISO80_1

    ''' <summary>
    ''' The getter needs oArchiContac to be non-Nothing, which iniciaClase guarantees. The setter
    ''' builds a new clsArchivo from the name alone, so any other settings on the previous object
    ''' are dropped.
    ''' </summary>
    Public Property ArchiContactos() As String
        Get
            Return oArchiContac.NombreCompleto
        End Get
        Set(ByVal Value As String)
            oArchiContac = New clsArchivo(Value, "", "", "")
        End Set
    End Property
    Public Property ArchiCuerpos() As String
        Get
            Return oArchiCuerpo.NombreCompleto
        End Get
        Set(ByVal Value As String)
            oArchiCuerpo = New clsArchivo(Value, "", "", "")
        End Set
    End Property
    Public Sub New()
        iniciaClase()
    End Sub
    Public Sub New(ByVal _eseExe As Reflection.Assembly)
        iniciaClase()
        eseExe = _eseExe
    End Sub
    ''' <summary>
    ''' The clone is built with EnsambladoProyecto and then filled by copiaClase with bClonaDatos
    ''' True.
    ''' </summary>
    Public Overrides Function clonaClase() As clsProyecto
        Dim oClase As New clsProyectoGenera3D(EnsambladoProyecto)
        oClase.copiaClase(Me, True)
        Return oClase
    End Function
    ''' <summary>
    ''' The source's _miArchivo, misPerfiles, oArchiContac and oArchiCuerpo must not be
    ''' Nothing. miRect and the layers may be Nothing.
    ''' </summary>
    Public Sub copiaClase(ByVal oClaseOri As clsProyectoGenera3D, _
            ByVal bClonaDatos As Boolean)
        ' The base members are copied first, and then _miArchivo is replaced with a clone of the
        ' source's own file object.
        MyBase.copiaClase(oClaseOri, bClonaDatos)

        _miArchivo = oClaseOri._miArchivo.clonaClase
        nombreCapa1 = oClaseOri.nombreCapa1
        nombreCapa2 = oClaseOri.nombreCapa2
        oDirZona = oClaseOri.oDirZona
        PasoMalla = oClaseOri.PasoMalla
        PasoDef = oClaseOri.PasoDef
        PasoCon = oClaseOri.PasoCon
        If oClaseOri.miRect Is Nothing Then
            miRect = Nothing
        Else
            miRect = oClaseOri.miRect.clonaClase
        End If

        ' The list is rebuilt from clones, so the copy and the source never share clsPerfil items.
        misPerfiles = New ArrayList
        Dim miPerfil As clsPerfil
        For Each miPerfil In oClaseOri.misPerfiles
            misPerfiles.Add(miPerfil.clonaClase)
        Next

        ' Each slot is cloned with clonaClase(True) when it is present, so an empty slot stays
        ' Nothing in the copy.
        If oClaseOri._miCapa1 Is Nothing Then
            _miCapa1 = Nothing
        Else
            _miCapa1 = oClaseOri._miCapa1.clonaClase(True)
        End If
        If oClaseOri._miCapa2 Is Nothing Then
            _miCapa2 = Nothing
        Else
            _miCapa2 = oClaseOri._miCapa2.clonaClase(True)
        End If
        If oClaseOri._miCapa3 Is Nothing Then
            _miCapa3 = Nothing
        Else
            _miCapa3 = oClaseOri._miCapa3.clonaClase(True)
        End If

        oArchiContac = oClaseOri.oArchiContac.clonaClase
        oArchiCuerpo = oClaseOri.oArchiCuerpo.clonaClase

    End Sub
    Private Sub iniciaClase()
        MyBase.iniciaClase()
        _miArchivo = New clsArchivo("", APLI_SAPOS_NUEVOPROYECTO, APLI_XML_PROYECTO, APLI_XML_FILTROPROYECTO)
        _miArchivo.Fecha = Now()
        ' The executing assembly is set here, and the constructor that takes an assembly must run
        ' iniciaClase first so that its own value overwrites this one.
        eseExe = Reflection.Assembly.GetExecutingAssembly()
        nombreCapa1 = ""
        nombreCapa2 = ""
        oDirZona = ""

        PasoMalla = 25
        PasoDef = PasoMalla
        PasoCon = PasoMalla
        miRect = Nothing
        misPerfiles = New ArrayList
        _miCapa1 = Nothing
        _miCapa2 = Nothing
        _miCapa3 = Nothing
        oArchiContac = New clsArchivo
        oArchiCuerpo = New clsArchivo
    End Sub
    ''' <summary>
    ''' sePuedeCerrar runs first and returns False when the user cancels. With bAbrir True, the
    ''' first clsArchivo from buscaArchivo is read, and an empty name gives False. With bAbrir
    ''' False, nuevoProyecto resets the object.
    ''' </summary>
    Public Function abrirProyecto(ByVal bAbrir As Boolean) As Boolean
        Dim dirInicio, ficheActi, extInicio As String
        Dim filtro As String

        dirInicio = dirActual()
        filtro = APLI_XML_FILTROPROYECTO

        ' If _miArchivo has no path, or buscaDir returns an empty string for it, the search starts
        ' from dirActual.
        If buscaDir(_miArchivo.PathArchivo, vbDirectory) = "" OrElse _
                _miArchivo.PathArchivo = "" Then
            ficheActi = dirInicio
        Else
            ficheActi = _miArchivo.PathArchivo
        End If
        If sePuedeCerrar() Then
            extInicio = If(_miArchivo.ExtensionArchivo = "", _
                        "xml", _
                        _miArchivo.ExtensionArchivo)
            If bAbrir Then
                Dim elArchi As clsArchivo
                elArchi = buscaArchivo(True, _
                           APLI_GENE_ITEM_ABRIR & " " & APLI_XML_PROYECTO & "...", _
                           ficheActi, "", extInicio, filtro, 1, False)(0)
                If elArchi.NombreCompleto <> "" Then
                    Return ficheroLee(elArchi)
                End If
            Else
                Return nuevoProyecto()
            End If
        End If
        Return False
    End Function
    Public Function CapaLin() As clsCapaShape
        Return _miCapa1
    End Function
    Public Function CapaPoli() As clsCapaShape
        Return _miCapa2
    End Function
    Public Function CapaCuerpos() As clsCapaShape
        Return _miCapa3
    End Function
    ''' <summary>
    ''' With no changes it returns True at once. Yes returns guardaProyecto's result. No clears the
    ''' caller's flag through ByRef and returns True. Cancel returns False.
    ''' </summary>
    Private Function confirCerrar(ByRef bHayCambios As Boolean, _
                    ByVal sMensaje As String) As Boolean

        Dim bOperacionOK As Boolean = True

        If Not bHayCambios Then
            Return True
        End If

        Select Case MsgBox(sMensaje, _
                vbCritical Or vbYesNoCancel Or vbQuestion Or vbDefaultButton1, "Guardar proyecto")
            Case vbYes
                Return guardaProyecto()
            Case vbNo
                bHayCambios = False
                Return True
            Case vbCancel
                Return False
            ' The other results fall through to bOperacionOK, which is still True.
            Case vbAbort, vbRetry, vbIgnore

            Case Else
        End Select
        Return bOperacionOK
    End Function
    ''' <summary>
    ''' XmlSerializer uses the runtime type, and FileMode.Create overwrites any existing file. Any
    ''' exception makes the method return False and leaves _miArchivo and bCambiaProyecto unchanged.
    ''' </summary>
    Public Overrides Function ficheroEscribe(ByVal eseArchivo As clsArchivo) As Boolean

        Dim bSalvado As Boolean = False

        Try
            Using fs As New FileStream(eseArchivo.NombreCompleto, FileMode.Create)
                ' Construct an instance of the XmlSerializer with the type
                ' of object that is being serialized.
                Dim mySerializer As New XmlSerializer(Me.GetType)
                ' Call the Serialize method and pass over the file stream and the object
                ' to be serialized.
                mySerializer.Serialize(fs, Me)

                fs.Close()
            End Using
            bSalvado = True
        Catch ex As Exception
            bSalvado = False
        End Try

        ' On success the written file takes over the current name, description and filter, gets
        ' the current time, and becomes _miArchivo, so a later guardaProyecto writes to it
        ' directly.
        If bSalvado Then
            eseArchivo.Nombre = _miArchivo.Nombre
            eseArchivo.Descripcion = _miArchivo.Descripcion
            eseArchivo.Filtro = _miArchivo.Filtro
            eseArchivo.Fecha = Now()
            _miArchivo = eseArchivo
            bCambiaProyecto = False
        End If
        Return bSalvado
    End Function
    ''' <summary>
    ''' Reading into a separate instance leaves Me untouched if deserialization throws. Prohibiting
    ''' DTDs and clearing XmlResolver stops the reader from processing document types or fetching
    ''' external resources. The cursor is restored whether or not the read succeeds.
    ''' </summary>
    Public Overrides Function ficheroLee(ByVal eseArchi As clsArchivo) As Boolean

        Dim bLeidoOK As Boolean = False
        Dim MiCursor As Windows.Forms.Cursor = Windows.Forms.Cursor.Current
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        Try
            Dim oProy As New clsProyectoGenera3D
            Using fs As New FileStream(eseArchi.NombreCompleto, _
                                         FileMode.Open, FileAccess.Read)
                Dim mySerializer As New XmlSerializer(oProy.GetType)
                Dim oArchi As New clsArchivo
                Dim ajustesXml As New XmlReaderSettings
                ajustesXml.DtdProcessing = DtdProcessing.Prohibit
                ajustesXml.XmlResolver = Nothing
                oProy = mySerializer.Deserialize(XmlReader.Create(fs, ajustesXml))

                ' A blank Nombre on the chosen file falls back to its file name.
                If eseArchi.Nombre.Trim <> "" Then
                    oProy.Nombre = eseArchi.Nombre
                Else
                    oProy.Nombre = eseArchi.NombreArchivo
                End If

                ' A stored name for which buscaDir returns an empty string is cleared, so the rest
                ' of the program sees an empty string instead of a stale path.
                If oProy.nombreCapa1 = "" OrElse _
                        buscaDir(oProy.nombreCapa1, vbNormal) = "" Then
                    oProy.nombreCapa1 = ""
                End If
                If oProy.nombreCapa2 = "" OrElse _
                        buscaDir(oProy.nombreCapa2, vbNormal) = "" Then
                    oProy.nombreCapa2 = ""
                End If
                ' Because Or does not short-circuit, buscaDir is called even for an empty value,
                ' and the result is the same either way.
                If oProy.oDirZona = "" Or buscaDir(oProy.oDirZona, vbDirectory) = "" Then
                    oProy.oDirZona = eseArchi.PathBarra
                End If
                ' When the stored file cannot be found, the same name is tried inside an
                ' "Archivos\" folder beside the project file. For example, x.mdb becomes PathBarra
                ' & "Archivos\x.mdb". If that also fails, the name is blanked.
                If oProy.oArchiContac.NombreCompleto = "" OrElse _
                        buscaDir(oProy.oArchiContac.NombreCompleto, vbNormal) = "" Then
                    oArchi.NombreCompleto = _
                        eseArchi.PathBarra & "Archivos\" & _
                        oProy.oArchiContac.NombreArchivoExtension
                    If oArchi.NombreCompleto <> "" AndAlso _
                       buscaDir(oArchi.NombreCompleto, vbNormal) <> "" Then
                        ' oArchi is reused for the second file below, so a clone is stored to keep
                        ' the two from sharing one object.
                        oProy.oArchiContac = oArchi.clonaClase
                    Else
                        oProy.oArchiContac.NombreCompleto = ""
                    End If
                End If
                If oProy.oArchiCuerpo.NombreCompleto = "" OrElse _
                        buscaDir(oProy.oArchiCuerpo.NombreCompleto, vbNormal) = "" Then
                    oArchi.NombreCompleto = _
                        eseArchi.PathBarra & "Archivos\" & _
                        oProy.oArchiCuerpo.NombreArchivoExtension
                    If oArchi.NombreCompleto <> "" AndAlso _
                       buscaDir(oArchi.NombreCompleto, vbNormal) <> "" Then
                        oProy.oArchiCuerpo = oArchi.clonaClase
                    Else
                        oProy.oArchiCuerpo.NombreCompleto = ""
                    End If
                End If
                ' The date comes from dameLaFecha for the file on disk rather than from the time
                ' it was opened.
                eseArchi.Nombre = oProy.Nombre
                eseArchi.Descripcion = oProy.Descripcion
                eseArchi.Filtro = oProy.Filtro
                eseArchi.Fecha = dameLaFecha(eseArchi.NombreCompleto)
                oProy._miArchivo = eseArchi.clonaClase
                ' copiaClase pulls every field from the loaded instance into Me, including the
                ' fixed paths and the _miArchivo clone set just above.
                copiaClase(oProy, True)
                fs.Close()
            End Using

            bCambiaProyecto = False
            bLeidoOK = True
        Catch ex As Exception
            ' On failure the exception message is shown with the file name, bCambiaProyecto keeps
            ' its value, and the method returns False.
            MsgBox(ex.Message, vbExclamation, _
                       "La capa " & eseArchi.NombreArchivo & " no se ha podido cargar")
        End Try

        Windows.Forms.Cursor.Current = MiCursor
        Return bLeidoOK
    End Function
    ''' <summary>
    ''' If NombreArchivo is empty or contains APLI_XML_PROYECTO, InStr is above 0 and the user is
    ''' sent to guardaProyectoComo; otherwise the project is written over the current file.
    ''' </summary>
    Public Function guardaProyecto() As Boolean
        If InStr(_miArchivo.NombreArchivo, APLI_XML_PROYECTO) > 0 OrElse _
                _miArchivo.NombreArchivo = "" Then
            Return guardaProyectoComo()
        Else
            Return ficheroEscribe(_miArchivo)
        End If
    End Function
    ''' <summary>
    ''' The starting folder is chosen in this order: _miArchivo's path, then oDirZona, then
    ''' dirActual. The current NombreArchivo is offered as the suggested name.
    ''' </summary>
    Public Function guardaProyectoComo() As Boolean

        Dim dirInicio, dirActi As String
        Dim misNombresArchi As New clsArchivo
        Dim laExt As String
        Dim bGuardadoOK As Boolean = False

        Dim filtro As String
        dirInicio = dirActual()
        filtro = APLI_XML_FILTROPROYECTO

        If buscaDir(_miArchivo.PathArchivo, vbDirectory) = "" OrElse _
                _miArchivo.PathArchivo = "" Then
            If oDirZona <> "" Then
                dirActi = oDirZona
            Else
                dirActi = dirInicio
            End If
        Else
            dirActi = _miArchivo.PathArchivo
        End If

        laExt = If(_miArchivo.ExtensionArchivo = "", _
                        "xml", _
                        _miArchivo.ExtensionArchivo)

        misNombresArchi = buscaArchivo(False, _
                        APLI_GENE_GUARDARPROYECTO & " " & _
                        APLI_GENE_ITEM_PREPOSI_COMO & "...", _
                        dirActi, _
                        _miArchivo.NombreArchivo, laExt, filtro, 1, False)(0)

        If misNombresArchi.NombreCompleto <> "" Then
            If ficheroEscribe(misNombresArchi) Then
                bGuardadoOK = True
            End If
        End If

        ' The working directory is set back to the value read at entry, whatever state
        ' buscaArchivo left it in.
        ChDir(dirInicio)
        Return bGuardadoOK

    End Function
    Public Overrides Function guardar() As Boolean

    End Function
    ''' <summary>
    ''' Slots 1 and 2 record the clsCapaShape file name in nombreCapa1 and nombreCapa2, and slot 3
    ''' records it through ArchiCuerpos; Nothing records an empty string. Any other index changes
    ''' nothing. No Return runs, so callers always get False.
    ''' </summary>
    Public Function meteCapa(ByVal nIndex As Integer, ByVal laCapa As clsCapaShape) As Boolean
        Select Case nIndex
            Case 1
                _miCapa1 = laCapa
                nombreCapa1 = If(laCapa Is Nothing, "", laCapa.Archivo.NombreCompleto)
            Case 2
                _miCapa2 = laCapa
                nombreCapa2 = If(laCapa Is Nothing, "", laCapa.Archivo.NombreCompleto)
            Case 3
                _miCapa3 = laCapa
                ArchiCuerpos = If(laCapa Is Nothing, "", laCapa.Archivo.NombreCompleto)
        End Select
    End Function
    ''' <summary>
    ''' iniciaClase resets every field, including _miArchivo and eseExe, before the change flag is
    ''' cleared.
    ''' </summary>
    Public Function nuevoProyecto() As Boolean
        iniciaClase()
        bCambiaProyecto = False
        Return True
    End Function
    Public Overrides Function sePuedeCerrar() As Boolean
        Return confirCerrar(HayCambios, sAviso1)
    End Function
End Class

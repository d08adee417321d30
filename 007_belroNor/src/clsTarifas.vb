' Holds a year's set of tariffs together with tax, rent, VAT, notes and a holiday calendar, and
' saves or loads all of it as XML through a clsArchivo descriptor. The constructor and clear both
' run iniciaClase, which fills in defaults and a calendar of weekends plus fixed-date holidays.
' Saving goes from ficheroEscribe (which may ask for a file name) to its overload, which opens the
' root element and calls SerializaXML. Loading goes from ficheroLee, which resets the object and
' then parses the file, to DeSerializaXML. The contained tariffs keep positional IDE values 1..n,
' and HayCambios is cleared after each successful save or load.
Imports System.IO
Imports System.Xml
Imports System.Windows.Forms
Imports funGene
Imports funGene.funDeclara
Imports braraZo

Public Class clsTarifas
    Implements IConArchivoSerializable

    ''' <summary>
    ''' Identificador
    ''' </summary>
    Private nIde As Integer

    ''' <summary>
    ''' Nombre del objeto
    ''' </summary>
    Private sNombre As String
    ''' <summary>
    ''' Fecha de la creación del fichero
    ''' </summary>
    Private _fechaCreacion As Date

    ''' <summary>
    ''' Agrega una tarifa al conjunto
    ''' </summary>
    Public Function addTarifa(ByVal laTarifa As clsTarifa) As Boolean
        ' compruebaNombre only returns an empty string when the name is empty and no tariff
        ' already uses the empty name, so that is the only case where this method returns False.
        Dim nombreNuevo = compruebaNombre(laTarifa.Nombre)

        If nombreNuevo <> "" Then
            ' IDE values are kept equal to list positions (see renumeraTarifas), so Count + 1 is
            ' the next free one: with three tariffs the new one gets 4.
            laTarifa.IDE = misTarifas.Count + 1
            ' The name may have changed: adding "Base" when "Base" exists stores it as "Base_1".
            laTarifa.Nombre = nombreNuevo
            misTarifas.Add(laTarifa)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Limpia la lista de tarifas
    ''' </summary>
    Public Sub clearTarifas()
        misTarifas.Clear()
    End Sub

    ''' <summary>
    ''' Segun un nombre, compruba si éste nombre está en uso y si procede
    ''' lo varia por si se usa
    ''' </summary>
    Public Function compruebaNombre(ByVal eseNombre As String) As String
        Dim nSufijo As Integer
        Dim nombreNuevo As String = eseNombre

        ' The suffix is always appended to the original name, not to the previous attempt: with
        ' "Base" and "Base_1" in use, this tries "Base_1" and then returns "Base_2".
        While (existeNombre(nombreNuevo) = True)
            nSufijo += 1
            nombreNuevo = eseNombre & "_" & nSufijo.ToString
        End While
        Return nombreNuevo
    End Function

    ''' <summary>
    ''' Indica el numero de Tarifas en uso
    ''' </summary>
    Public Function count() As Integer
        Return misTarifas.Count
    End Function

    ''' <summary>
    ''' Existe nombre
    ''' </summary>
    Public Function existeNombre(ByVal eseNombre As String) As Boolean
        ' Linear scan comparing names with the = operator; the first match ends the search.
        For Each laTarifa As clsTarifa In misTarifas
            If laTarifa.Nombre = eseNombre Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Existe nombre de la tarifa
    ''' </summary>
    Public Function existeNombre(ByVal laTarifa As clsTarifa) As Boolean
        For Each eTarifa As clsTarifa In misTarifas
            ' Skips the instance itself by reference, so a tariff already in the list is not
            ' reported as a duplicate of its own name when its name is checked.
            If eTarifa IsNot laTarifa Then
                If eTarifa.Nombre = laTarifa.Nombre Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function


    ''' <summary>
    ''' Elimina una tarifa e la lista
    ''' </summary>
    Public Function removeTarifa(ByVal laTarifa As clsTarifa) As Boolean
        ' Removing a tariff that is not in the list changes nothing, but the IDs are still
        ' renumbered and True is returned.
        misTarifas.Remove(laTarifa)
        Return renumeraTarifas()

    End Function

    ''' <summary>
    ''' Elimina una tarifa por su posicion en la lista
    ''' </summary>
    Public Function removeTarifa(ByVal nIndex As Integer) As Boolean
        ' An index outside 0..Count-1 makes RemoveAt throw before any renumbering.
        misTarifas.RemoveAt(nIndex)
        Return renumeraTarifas()

    End Function

    ''' <summary>
    ''' Reassigns IDE 1..n in list order, so removing the second of three tariffs turns IDs 1,3 into
    ''' 1,2; it always returns True.
    ''' </summary>
    Public Function renumeraTarifas() As Boolean
        Dim nContador As Integer = 0
        For Each laTarifa As clsTarifa In misTarifas
            nContador += 1
            laTarifa.IDE = nContador

        Next
        Return True
    End Function

    ''' <summary>
    ''' The new tariff keeps whatever IDE and name it already has; neither is renumbered nor checked
    ''' for duplicates here.
    ''' </summary>
    Public Function sustituyeTarifa(ByVal nIndex As Integer, ByVal laTarifa As clsTarifa) As Boolean
        misTarifas.RemoveAt(nIndex)
        misTarifas.Insert(nIndex, laTarifa)
        Return True
    End Function

    ''' <summary>
    ''' Relacion de tarifas
    ''' </summary>
    Public Property LasTarifas() As List(Of clsTarifa)
        Set(ByVal value As List(Of clsTarifa))
            ' Stores the given list object itself, so later changes made through that reference
            ' show up here; IDs are not renumbered.
            misTarifas = value
        End Set
        Get
            Return misTarifas
        End Get
    End Property

    Public ReadOnly Property HayTarifas As Boolean
        Get
            Return misTarifas.Count > 0
        End Get
    End Property

    Public Function ultimoID() As Integer
        ' Reads the IDE of the last item; on an empty list the index is -1 and Item throws.
        Return misTarifas.Item(misTarifas.Count - 1).IDE
    End Function


    ''' <summary>
    ''' Impuesto con el que cuenta la tarifa en cuestion
    ''' </summary>
    Private _impuesto As Single

    ''' <summary>
    ''' Alquiler
    ''' </summary>
    Private _alquiler As Single

    ''' <summary>
    ''' Porcentaje de IVA
    ''' </summary>
    Private _malaIVA As Single

    ''' <summary>
    ''' Observaciones
    ''' </summary>
    Private _observa As String

    ''' <summary>
    ''' Tarifas que se contienen
    ''' </summary>
    Private misTarifas As List(Of clsTarifa)

    ''' <summary>
    ''' Año de los datos
    ''' </summary>
    Private elAgnus As Integer

    ''' <summary>
    ''' Dias festivos del año, por dia del año
    ''' </summary>
    Private aDiasFestivos() As Boolean

    ''' <summary>
    ''' Relacion de festividades
    ''' </summary>
    Public aFestivos As List(Of Date)

    ''' <summary>
    ''' Alquiler
    ''' </summary>
    Public Property Alquiler() As Single
        Get
            Return _alquiler
        End Get
        Set(ByVal value As Single)
            _alquiler = value
        End Set
    End Property

    ''' <summary>
    ''' Año para el que son validos estos datos
    ''' </summary>
    Public Property Año As Integer
        Get
            Return elAgnus
        End Get
        Set(ByVal value As Integer)
            ' Nests fMin with 2100 inside fMax with 2000 to bound the stored year, e.g. 1999
            ' becomes 2000. The holiday arrays are not rebuilt for the new year.
            elAgnus = fMax(2000, fMin(value, New Date(2100, 1, 1).Year))
        End Set
    End Property

    Public Property Archivo As clsArchivo Implements IConArchivoSerializable.Archivo
        Get
            Return oArchivoTaris
        End Get
        Set(value As clsArchivo)
            ' Stores the result of clonaClase on the given descriptor rather than the object
            ' passed in; passing Nothing throws.
            oArchivoTaris = value.clonaClase
        End Set
    End Property

    ''' <summary>
    ''' El archivo de este conjunto de tarifas
    ''' </summary>
    Private oArchivoTaris As clsArchivo

    Public Property Descripcion As String Implements IConArchivoSerializable.Descripcion
        Get
            ' Descripcion, Fecha and Filtro live in the archive descriptor, so assigning Archivo
            ' also replaces these three values.
            Return oArchivoTaris.Descripcion
        End Get
        Set(value As String)
            oArchivoTaris.Descripcion = value
        End Set
    End Property

    ''' <summary>
    ''' Relacion de dias festivos
    ''' </summary>
    Public Property DiasFestivos() As Boolean()
        Get
            Return aDiasFestivos
        End Get
        Set(ByVal value As Boolean())
            ' The array is stored as given, with no check that its length matches the year.
            aDiasFestivos = value
        End Set
    End Property

    Public Property Fecha As Date Implements IConArchivoSerializable.Fecha
        Get
            Return oArchivoTaris.Fecha
        End Get
        Set(value As Date)
            oArchivoTaris.Fecha = value
        End Set
    End Property

    ''' <summary>
    ''' Fecha de la creación del fichero
    ''' </summary>
    Public Property FechaCreacion() As Date
        Set(ByVal value As Date)
            _fechaCreacion = value
        End Set
        Get
            Return _fechaCreacion
        End Get
    End Property

    Public Property Filtro As String Implements IConArchivoSerializable.Filtro
        Get
            Return oArchivoTaris.Filtro
        End Get
        Set(value As String)
            oArchivoTaris.Filtro = value
        End Set
    End Property

    ''' <summary>
    ''' Se han hecho cambios
    ''' </summary>
    Private bHayCambios As Boolean

    ''' <summary>
    ''' Hay que guardar los datos?
    ''' </summary>
    Public Property HayCambios As Boolean Implements IConArchivoSerializable.HayCambios
        Get
            Return bHayCambios
        End Get
        Set(value As Boolean)
            bHayCambios = value
        End Set
    End Property

    ''' <summary>
    ''' Identificador
    ''' </summary>
    Public Property IDE As Integer Implements IConArchivoSerializable.IDE
        Get
            Return nIde
        End Get
        Set(ByVal value As Integer)
            nIde = value
        End Set
    End Property

    ''' <summary>
    ''' Impuesto con el que cuenta la tarifa en cuestion, entre 0 y 100
    ''' </summary>
    Public Property Impuesto() As Single
        Get
            Return _impuesto
        End Get
        Set(ByVal value As Single)
            ' Bounds the percentage to 0..100, e.g. 120 is stored as 100 and -5 as 0;
            ' DeSerializaXML goes through this property, so values read from a file are bounded
            ' too.
            _impuesto = fMax(0, fMin(value, 100))
        End Set
    End Property

    ''' <summary>
    ''' Porcentaje de IVA, entre 0 y 100
    ''' </summary>
    Public Property IVA() As Single
        Get
            Return _malaIVA
        End Get
        Set(ByVal value As Single)
            ' Same 0..100 bound as Impuesto.
            _malaIVA = fMax(0, fMin(value, 100))
        End Set
    End Property

    ''' <summary>
    ''' Nombre del objeto
    ''' </summary>
    Public Property Nombre As String Implements IConArchivoSerializable.Nombre
        Get
            Return sNombre
        End Get
        Set(ByVal value As String)
            sNombre = value
        End Set
    End Property

    ''' <summary>
    ''' Observaciones
    ''' </summary>
    Public Property Observaciones() As String
        Get
            Return _observa
        End Get
        Set(ByVal value As String)
            _observa = value
        End Set
    End Property

    ''' <summary>
    ''' Versión de los datos
    ''' </summary>
    Public ReadOnly Property Version As Integer
        Get
            Return _version
        End Get
    End Property

    ''' <summary>
    ''' Versión
    ''' </summary>
    Private _version As Integer

    Public Sub New()
        ' Every new instance starts from the defaults in iniciaClase, which clonaClase relies on
        ' before overwriting them.
        iniciaClase()
    End Sub

    Public Function clonaClase() As clsTarifas
        Dim clonaTarifas As New clsTarifas
        ' copiaClase expects the target's lists to exist already, which the constructor
        ' guarantees.
        clonaTarifas.copiaClase(Me, True)

        Return clonaTarifas
    End Function

    ''' <summary>
    ''' Copies every data field except the change flag, so a copy keeps its own HayCambios. Tariffs
    ''' are copied one by one through clsTarifa.clonaClase.
    ''' </summary>
    Public Sub copiaClase(ByVal oClaseOri As clsTarifas, ByVal bClonaDatos As Boolean)
        oArchivoTaris = oClaseOri.oArchivoTaris.clonaClase()
        _fechaCreacion = oClaseOri._fechaCreacion

        nIde = oClaseOri.nIde
        sNombre = oClaseOri.sNombre
        _version = oClaseOri._version
        _impuesto = oClaseOri._impuesto
        _alquiler = oClaseOri._alquiler
        _malaIVA = oClaseOri._malaIVA
        _observa = oClaseOri._observa

        ' Refills the target's own list instead of sharing the source's list object.
        misTarifas.Clear()
        For Each laTarifa As clsTarifa In oClaseOri.misTarifas
            misTarifas.Add(laTarifa.clonaClase())
        Next laTarifa
        elAgnus = oClaseOri.elAgnus

        ' Sizing to the source's upper bound keeps the unused slot 0, and Length (upper bound + 1)
        ' copies every slot.
        ReDim aDiasFestivos(oClaseOri.aDiasFestivos.GetUpperBound(0))
        Array.Copy(oClaseOri.aDiasFestivos, aDiasFestivos, oClaseOri.aDiasFestivos.Length)

        aFestivos.Clear()
        For Each elFestivo As Date In oClaseOri.aFestivos
            aFestivos.Add(elFestivo)
        Next elFestivo

    End Sub

    ''' <summary>
    ''' Inicia los datos que debiera tener una clase
    ''' </summary>
    Protected Sub iniciaClase()
        ' A descriptor with an empty path, so the first ficheroEscribe without arguments has to
        ' ask for a file name.
        oArchivoTaris = New clsArchivo("", APLI_IXSAVEL_TARIFA, "", APLI_IXSAVEL_FILTROTARIFA)
        _fechaCreacion = Now
        oArchivoTaris.Fecha = Now
        nIde = 0
        sNombre = APLI_IXSAVEL_TARIFA
        ' Stored as the number numVersion derives from the string, matching how DeSerializaXML
        ' reads the version node.
        _version = funGene.funMisce.numVersion("4.0.0")

        _impuesto = 0
        _alquiler = 0
        _malaIVA = 21
        _observa = ""

        misTarifas = New List(Of clsTarifa)

        ' Default year; the calendar below is built for it.
        elAgnus = 2015

        Dim origen As Date = New Date(elAgnus, 1, 1)
        Dim nFecha As Date
        Dim nDias As Integer

        nDias = If(Date.IsLeapYear(elAgnus), 366, 365)
        ' ReDim with nDias gives slots 0..nDias, so each day is stored at its DayOfYear (1-based)
        ' and slot 0 stays unused; for 2015 that is 0..365.
        ReDim aDiasFestivos(nDias)
        For I As Integer = 1 To nDias
            nFecha = origen.AddDays(I - 1)
            ' Marks weekends: January 1, 2015 is a Thursday, so slots 3 and 4 (Saturday 3 and
            ' Sunday 4) become True.
            If nFecha.DayOfWeek = DayOfWeek.Saturday Or nFecha.DayOfWeek = DayOfWeek.Sunday Then
                aDiasFestivos(I) = True
            End If
        Next

        aFestivos = New List(Of Date)

        ' Each fixed holiday is added to the date list and flagged at its DayOfYear, e.g. August
        ' 15, 2015 is day 227 and December 25 is day 359.
        nFecha = New Date(elAgnus, 1, 1)
        aFestivos.Add(nFecha)
        aDiasFestivos(nFecha.DayOfYear) = True
        nFecha = New Date(elAgnus, 1, 6)
        aFestivos.Add(nFecha)
        aDiasFestivos(nFecha.DayOfYear) = True
        nFecha = New Date(elAgnus, 5, 1)
        aFestivos.Add(nFecha)
        aDiasFestivos(nFecha.DayOfYear) = True
        nFecha = New Date(elAgnus, 8, 15)
        aFestivos.Add(nFecha)
        aDiasFestivos(nFecha.DayOfYear) = True
        nFecha = New Date(elAgnus, 10, 12)
        aFestivos.Add(nFecha)
        aDiasFestivos(nFecha.DayOfYear) = True
        nFecha = New Date(elAgnus, 11, 1)
        aFestivos.Add(nFecha)
        aDiasFestivos(nFecha.DayOfYear) = True
        nFecha = New Date(elAgnus, 12, 6)
        aFestivos.Add(nFecha)
        aDiasFestivos(nFecha.DayOfYear) = True
        nFecha = New Date(elAgnus, 12, 8)
        aFestivos.Add(nFecha)
        aDiasFestivos(nFecha.DayOfYear) = True
        nFecha = New Date(elAgnus, 12, 25)
        aFestivos.Add(nFecha)
        aDiasFestivos(nFecha.DayOfYear) = True

        ' A freshly initialised set reports nothing to save.
        bHayCambios = False
    End Sub

    Public Sub clear()
        ' Restores every default, including year, calendar, tariff list and a new empty archive
        ' descriptor.
        iniciaClase()
    End Sub

    ''' <summary>
    ''' Each field is applied only if its node exists, so missing nodes keep their current values
    ''' (the defaults when called from ficheroLee). Any exception returns False, with the fields
    ''' read before it already applied.
    ''' </summary>
    Public Function DeSerializaXML(ByVal nVersion As Integer, cabecera As String, doc As XmlDocument) As Boolean _
        Implements IConArchivoSerializable.DeSerializaXML
        Dim fechaModificacion As DateTime
        Dim elNodo As XmlNode
        Dim laTarifa As clsTarifa

        Try
            ' cabecera arrives as "/rootName/", so paths end up as
            ' "/rootName/tarifasIXSAVEL/field".
            cabecera &= "tarifasIXSAVEL/"

            elNodo = doc.SelectSingleNode(cabecera & "id")
            If elNodo IsNot Nothing Then
                ' CInt on non-numeric text throws, which the Catch turns into a False result.
                Me.IDE = CInt(elNodo.InnerXml)
            End If
            elNodo = doc.SelectSingleNode(cabecera & "nombre")
            If elNodo IsNot Nothing Then
                Me.Nombre = elNodo.InnerText
            End If
            elNodo = doc.SelectSingleNode(cabecera & "version")
            If elNodo IsNot Nothing Then
                ' This version is later passed to each tariff's DeSerializaXML through the Version
                ' property.
                _version = funGene.funMisce.numVersion(elNodo.InnerXml)
            End If
            elNodo = doc.SelectSingleNode(cabecera & "fechaCreacion")
            If elNodo IsNot Nothing Then
                ' Dates are parsed as day/month/year, the dd/MM/yyyy format that SerializaXML
                ' writes.
                FechaCreacion = funGene.funFechas.LeeFechaDiaMesAnyo(elNodo.InnerXml)
            End If
            elNodo = doc.SelectSingleNode(cabecera & "fechaModificacion")
            If elNodo IsNot Nothing Then
                Me.Fecha = funGene.funFechas.LeeFechaDiaMesAnyo(elNodo.InnerXml)
            End If
            elNodo = doc.SelectSingleNode(cabecera & "descripcion")
            If elNodo IsNot Nothing Then
                Me.Descripcion = elNodo.InnerText
            End If


            elNodo = doc.SelectSingleNode(cabecera & "impuesto")
            If elNodo IsNot Nothing Then
                ' CSng here and ToString in SerializaXML both use the current culture's number
                ' format.
                Me.Impuesto = CSng(elNodo.InnerXml)
            End If

            elNodo = doc.SelectSingleNode(cabecera & "alquiler")
            If elNodo IsNot Nothing Then
                Me.Alquiler = CSng(elNodo.InnerXml)
            End If

            elNodo = doc.SelectSingleNode(cabecera & "iva")
            If elNodo IsNot Nothing Then
                Me.IVA = CSng(elNodo.InnerXml)
            End If

            elNodo = doc.SelectSingleNode(cabecera & "año")
            If elNodo IsNot Nothing Then
                ' Assigned to the field directly, so the 2000..2100 bound of the Año property does
                ' not apply.
                elAgnus = CInt(elNodo.InnerXml)
            End If
            ' ReDim without Preserve clears the calendar built by iniciaClase, so if the festivos
            ' node is missing or rejected below, every day ends up unflagged.
            ReDim aDiasFestivos(If(Date.IsLeapYear(elAgnus), 366, 365))

            elNodo = doc.SelectSingleNode(cabecera & "festivos")
            If (elNodo IsNot Nothing) Then
                If (elNodo.InnerXml <> String.Empty) Then
                    Dim cadenaFestivos As String = elNodo.InnerXml
                    ' The list comes from devuelveElementos applied to the space-separated string
                    ' that SerializaXML writes.
                    Dim listaFestivos As ArrayList = devuelveElementos(cadenaFestivos)

                    ' Accepted only when there is one entry per day of the year read above: a leap
                    ' year needs 366 entries, and a 365-entry string leaves every day unflagged.
                    If (listaFestivos.Count = aDiasFestivos.GetUpperBound(0)) Then
                        For ix As Integer = 1 To aDiasFestivos.GetUpperBound(0)
                            ' Entry ix-1 fills day ix; "1" sets the flag, any other number clears
                            ' it.
                            aDiasFestivos(ix) = If(CInt(listaFestivos(ix - 1)) = 1, True, False)
                        Next ix
                    End If
                End If
            End If

            ' Unlike the single-value fields, the date list ends up empty when the festividades
            ' node is missing.
            aFestivos.Clear()
            elNodo = doc.SelectSingleNode(cabecera & "festividades/numero")
            If (elNodo IsNot Nothing) Then
                Dim elNumero As Integer = CInt(elNodo.InnerXml)
                For I As Integer = 1 To elNumero
                    ' A missing festivo_N node is skipped, so the list can be shorter than numero.
                    elNodo = doc.SelectSingleNode(cabecera & "festividades/festivo_" & I.ToString)
                    If (elNodo IsNot Nothing) Then
                        fechaModificacion = funGene.funFechas.LeeFechaDiaMesAnyo(elNodo.InnerXml)
                        aFestivos.Add(fechaModificacion)
                    End If
                Next I
            End If
            elNodo = doc.SelectSingleNode(cabecera & "observaciones")
            If elNodo IsNot Nothing Then
                Me.Observaciones = elNodo.InnerText
            End If
            ' The tariff list is likewise empty when the file has no tarifas node.
            misTarifas.Clear()
            elNodo = doc.SelectSingleNode(cabecera & "tarifas/numero")
            If elNodo IsNot Nothing Then
                Dim nNumero As Integer = CInt(elNodo.InnerXml)
                Dim MiID As Integer = 0
                For I As Integer = 1 To nNumero
                    elNodo = doc.SelectSingleNode(cabecera & "tarifas/tarifa_" & I.ToString)
                    ' Each tariff is created with this set passed to its constructor and reads
                    ' itself from the path ".../tarifas/tarifa_N/".
                    laTarifa = New clsTarifa(Me)
                    If laTarifa.DeSerializaXML(Version, cabecera & "tarifas/tarifa_" & I.ToString & "/", doc) = True Then
                        MiID += 1
                        ' IDs are given consecutively only to tariffs that load: if tarifa_2
                        ' fails, tarifa_3 gets IDE 2.
                        laTarifa.IDE = MiID
                        misTarifas.Add(laTarifa)
                    End If
                    laTarifa = Nothing
                Next I
            End If

        Catch ex As Exception
            Return False
        End Try


        Return True
    End Function
    ''' <summary>
    ''' Writes to the current file when it is usable; otherwise it builds a name and asks the user
    ''' where to save.
    ''' </summary>
    Public Function ficheroEscribe() As Boolean
        Dim esteArchivo As clsArchivo
        Dim nombreFichero As String
        Dim renombrar As Boolean = False

        If Archivo Is Nothing Then
            esteArchivo = New clsArchivo()
        Else
            ' Works on a copy, so Archivo is replaced only after a successful write in the
            ' overload.
            esteArchivo = Archivo.clonaClase()
        End If


        ' A new name is needed when the descriptor has no full path or file name, has another
        ' extension, or buscaDir returns an empty string for its path.
        If esteArchivo.NombreCompleto = "" OrElse esteArchivo.NombreArchivo() = "" OrElse
            esteArchivo.ExtensionArchivo().ToLower() <> APLI_IXSAVEL_TARI_EXT OrElse
            buscaDir(esteArchivo.NombreCompleto) = "" Then renombrar = True

        If renombrar Then
            ' The proposed name is Nombre with spaces removed, e.g. "Tarifa 2015" gives
            ' "Tarifa2015" plus the tariff extension, placed in the previous folder if there was
            ' one.
            nombreFichero = QuitaCaracter(Nombre, " "c)
            nombreFichero &= "." & APLI_IXSAVEL_TARI_EXT

            If esteArchivo.PathArchivo().Trim <> "" Then nombreFichero = esteArchivo.PathBarra & nombreFichero
            esteArchivo = New clsArchivo(nombreFichero, Nombre, APLI_IXSAVEL_TARIFA, APLI_IXSAVEL_TARIFA & " (*.act_xml)|*.act_xml)")
            esteArchivo = buscaArchivo(False, esteArchivo, APLI_GENE_ITEM_GUARDAR & " " & APLI_IXSAVEL_TARIFA & " " & APLI_GENE_ITEM_PREPOSI_COMO & "...", Filtro, 0, False)(0)
            ' The first file from buscaArchivo with an empty full name ends the save and returns
            ' False.
            If esteArchivo.NombreCompleto = "" Then Return False
            ' A file saved under a new name counts as newly created.
            FechaCreacion = Now
        End If

        Return ficheroEscribe(esteArchivo)
    End Function

    ''' <summary>
    ''' Writes this set to the given file. Archivo and HayCambios are updated only if the whole
    ''' write succeeds; any exception returns False.
    ''' </summary>
    Public Function ficheroEscribe(ByVal eseArchivo As clsArchivo) As Boolean
        Dim estaOK As Boolean = False
        Try
            If buscaDir(eseArchivo.NombreCompleto) <> "" Then
                ' Any existing file at that path is deleted before the new one is created.
                Kill(eseArchivo.NombreCompleto)
            End If

            eseArchivo.Nombre = Nombre
            eseArchivo.Descripcion = Descripcion
            eseArchivo.Filtro = Filtro
            eseArchivo.Fecha = Now
            Dim nombreFichero = QuitaCaracterParaXML(eseArchivo.NombreArchivo(), " "c)
            ' The file name is passed through QuitaCaracterParaXML and the path is rebuilt, since
            ' the name also becomes the root element.
            eseArchivo.NombreCompleto = eseArchivo.PathBarra & nombreFichero & "." & eseArchivo.ExtensionArchivo

            ' With a Nothing encoding, XmlTextWriter writes UTF-8 and omits the encoding
            ' attribute.
            Dim writer As XmlTextWriter = New XmlTextWriter(eseArchivo.NombreCompleto, Nothing)
            ' The root element is the file name with spaces turned into underscores; ficheroLee
            ' builds its XPath prefix the same way, and the two must stay in step.
            nombreFichero = nombreFichero.Replace(" ", "_")
            writer.Formatting = Formatting.Indented
            writer.Indentation = 4
            writer.WriteStartDocument()
            writer.WriteStartElement(nombreFichero)
            If SerializaXML(writer) = False Then
                Return estaOK
            End If
            writer.WriteEndElement()
            writer.WriteEndDocument()
            writer.Flush()
            writer.Close()
            ' The descriptor is stored only after the writer is closed.
            Archivo = eseArchivo.clonaClase()
            HayCambios = False

        Catch ex As Exception
            Return estaOK
        End Try

        estaOK = True
        Return estaOK
    End Function

    Public Function ficheroLee() As Boolean
        Return ficheroLee(Archivo)
    End Function

    ''' <summary>
    ''' Copies this set's name, description, filter and date into the given descriptor before
    ''' iniciaClase resets them. It goes on only when fExisteArchi returns 2, and any failure ends
    ''' with a message box and False.
    ''' </summary>
    Public Function ficheroLee(ByVal eseArchivo As clsArchivo) As Boolean
        Dim Ficheroleido As Boolean
        Dim doc As XmlDocument = New XmlDocument()
        Dim reader As XmlTextReader = Nothing
        Dim cabecera As String

        Ficheroleido = False
        eseArchivo.Nombre = Nombre
        eseArchivo.Descripcion = Descripcion
        eseArchivo.Filtro = Filtro
        eseArchivo.Fecha = Fecha

        If fExisteArchi(eseArchivo, "") = 2 Then
            ' Resets everything first, so after a failed load of an existing file the object holds
            ' defaults, not its earlier data.
            iniciaClase()
            Dim cargado As Boolean = True
            If eseArchivo.ExtensionArchivo.ToLower <> APLI_IXSAVEL_TARI_EXT.ToLower Then
                ' Files without the tariff extension go to cargaTarifasPre_v400, with Archivo set
                ' first and this object passed in.
                Archivo = eseArchivo
                cargado = cargaTarifasPre_v400(Me)
            Else
                Try
                    reader = New XmlTextReader(eseArchivo.NombreCompleto)
                    ' With no resolver, the reader does not fetch external resources named in the
                    ' document.
                    reader.XmlResolver = Nothing
                    doc.Load(reader)
                    reader.Close()
                Catch ex As Exception
                    reader.Close()
                    cargado = False
                End Try

                If cargado Then
                    Try
                        ' Mirrors the root element name used by ficheroEscribe, e.g. "Mis tarifas"
                        ' gives the prefix "/Mis_tarifas/".
                        cabecera = eseArchivo.NombreArchivo().Replace(" ", "_")
                        cabecera = "/" & cabecera & "/"
                        If DeSerializaXML(0, cabecera, doc) = False Then
                            cargado = False
                        End If
                    Catch ex As Exception
                        cargado = False
                    End Try
                End If
            End If

            If cargado Then
                Archivo = eseArchivo.clonaClase()
                ' The modification date comes from dameLaFecha for the file path and replaces the
                ' fechaModificacion read from the XML.
                Fecha = dameLaFecha(Archivo.NombreCompleto)
                HayCambios = False
                Ficheroleido = True
            End If
        End If
        reader = Nothing
        ' Also shown when fExisteArchi does not return 2, not only when parsing fails.
        If Ficheroleido = False Then MessageBox.Show(APLI_GENE_AVISO31 & " " & eseArchivo.NombreCompleto & ".", APLI_GENE_AVISO34, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return Ficheroleido
    End Function

    Public Function guardar() As Boolean Implements IConArchivoSerializable.guardar
        ' Writes straight to the current descriptor, without the naming checks or the dialog of
        ' the argument-less ficheroEscribe.
        Return ficheroEscribe(Archivo)
    End Function


    ''' <summary>
    ''' Writes everything inside a tarifasIXSAVEL element. The caller must already have opened the
    ''' root element and must close it, as ficheroEscribe does. It always returns True.
    ''' </summary>
    Public Function SerializaXML(ByRef writer As XmlTextWriter) As Boolean Implements IConArchivoSerializable.SerializaXML

        writer.WriteStartElement("tarifasIXSAVEL")
        writer.WriteElementString("id", nIde.ToString)
        writer.WriteElementString("nombre", sNombre)
        Dim fechaEjecutable As DateTime = File.GetLastWriteTime(System.Reflection.Assembly.GetExecutingAssembly.Location)
        ' The executable's last write time is written as an XML comment, which DeSerializaXML does
        ' not read.
        writer.WriteComment(APLI_GENE_ITEM_VERSION.ToUpperFirst & ": " & Format(fechaEjecutable, "dd/MM/yyyy HH:mm"))

        ' The version written is always "4.0.0", whatever value _version holds.
        writer.WriteElementString("version", "4.0.0")
        ' Only the day is kept, so the time of day is lost when the file is read back.
        writer.WriteElementString("fechaCreacion", Format(FechaCreacion, "dd/MM/yyyy"))
        writer.WriteElementString("fechaModificacion", Format(Fecha, "dd/MM/yyyy"))
        writer.WriteElementString("descripcion", Descripcion)

        writer.WriteElementString("impuesto", _impuesto.ToString)
        writer.WriteElementString("alquiler", _alquiler.ToString)
        writer.WriteElementString("iva", _malaIVA.ToString)
        writer.WriteElementString("año", elAgnus.ToString)

        Dim cadenaFestivos As String = ""
        ' Starts at 1 to skip unused slot 0 and writes "1 " or "0 " per day, so 2015 gives 365
        ' entries, the count DeSerializaXML checks for.
        For ix As Integer = 1 To aDiasFestivos.GetUpperBound(0)
            cadenaFestivos &= If(aDiasFestivos(ix), 1, 0).ToString & " "
        Next
        writer.WriteElementString("festivos", cadenaFestivos)

        writer.WriteStartElement("festividades")
        Dim nElementos = aFestivos.Count
        writer.WriteElementString("numero", nElementos.ToString)
        For I As Integer = 1 To nElementos
            ' Element names are 1-based (festivo_1 and up) while the list is 0-based;
            ' DeSerializaXML reads them with the same numbering.
            writer.WriteElementString("festivo_" & I, Format(aFestivos(I - 1), "dd/MM/yyyy"))
        Next I
        writer.WriteEndElement()

        writer.WriteElementString("observaciones", _observa)

        writer.WriteStartElement("tarifas")
        nElementos = misTarifas.Count
        writer.WriteElementString("numero", nElementos.ToString)
        For I As Integer = 1 To nElementos
            ' Each tariff writes its own fields inside its tarifa_N element, which DeSerializaXML
            ' later passes to clsTarifa as the path prefix.
            writer.WriteStartElement("tarifa_" & I)
            misTarifas.Item(I - 1).SerializaXML(writer)
            writer.WriteEndElement()
        Next I
        writer.WriteEndElement()

        ' Closes tarifasIXSAVEL only; the root element is closed by the caller.
        writer.WriteEndElement()
        Return True
    End Function

    Public Function sePuedeCerrar() As Boolean Implements IConArchivoSerializable.sePuedeCerrar
        ' This class only ever clears the flag, so it becomes True only when a caller sets
        ' HayCambios.
        Return bHayCambios = False
    End Function
End Class

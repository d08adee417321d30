' Shared helpers for a Windows Forms application: opening a database connection through a dialog
' and checking that it holds the tables the program reads, asking whether to save a changed
' project before closing, saving it, and date arithmetic for daily, monthly, yearly and
' hydrological-year series. The save path runs from confirCerrar to guardaProyecto and then to
' guardaProyectoComo when the project has no usable file name yet. The date functions build on one
' another: intervaloFecha maps each Tratamiento_Temporal to a DateInterval, numeroIntervalos
' counts groups between an ITratamientoTempo's first and last dates, and fechaUltimoDato uses that
' count to place the last date. The hydrological year runs from 1 October to 30 September.
Imports funGene

Public Module funTrasero
#Region " DECLARACIONES "
    Friend Const nTopeTIPO As Integer = 2
    Friend Const nTopeTratamiento As Integer = 3

    ' Definiciones para intervalos
    '
    Friend Const nTopeIntervalo As Integer = 30

    ' Constantes para la Base de datos
    '
    Public Const DEF_FORMATOFECHA As String = "dd/MM/yyyy"

#End Region
    ''' <summary>
    ''' Returns True only when the caller ends with an open connection whose database passes the
    ''' table check; miConexionBDA is ByRef, so a connection chosen in the dialog replaces the
    ''' caller's object.
    ''' </summary>
    Public Function conexionBDA(ByRef miConexionBDA As clsConexBD, _
    ByVal bCambiarConex As Boolean) As Boolean
        Dim eFormu As braraZo.frmProConexBD

        ' The dialog is skipped only when a change is not forced and the existing object reports
        ' an open connection.
        If bCambiarConex OrElse miConexionBDA Is Nothing OrElse Not miConexionBDA.HayConexion Then
            conexionBDA = False
        Else
            conexionBDA = True
        End If

        If Not conexionBDA Then
            eFormu = New braraZo.frmProConexBD(miConexionBDA, True, IdiomaDeLaLibreria, False)
            If eFormu.ShowDialog() = DialogResult.OK Then
                conexionBDA = True
                miConexionBDA = eFormu.Conexion
                ' Automatic connection stays on only when the connection was not given as a
                ' connection string.
                miConexionBDA.ConexionAuto = miConexionBDA.ConexionAuto And Not miConexionBDA.ConexionConCadena
            Else
                conexionBDA = False
            End If
            eFormu.Close()
            eFormu.Dispose()
        End If

        ' Both paths, the existing connection and the one from the dialog, pass the same checks,
        ' so the result is reset to False and set again only if every check succeeds.
        If conexionBDA Then
            conexionBDA = False
            If Not miConexionBDA.HayConexion Then
                MessageBox.Show(APLI_GENE_AVISO75_1, _
                                APLI_GENE_AVISO76, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            Else
                ' All listed tables must be reported by existeTabla; a single missing one fails
                ' the whole connection.
                If existeTabla(miConexionBDA.Conexion, _
                               {"CL_EST_CLIMAT", _
                                "CL_TEMPER_DIARIA", _
                                "CL_PRECIP_DIARIA", _
                                "TOMA", _
                                "IPA1", _
                                "IPA2", _
                                "IPA3", _
                                "IPA_TIPO", _
                                "TOMA_SUMINIS", _
                                "PROV", _
                                "TM"}) Then
                    conexionBDA = True
                Else
                    MessageBox.Show(APLI_GENE_AVISO75_2.ToUpperFirst, _
                                    APLI_GENE_AVISO76, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation)
                End If
            End If
            ' On any failure the connection is closed and its string cleared, so the caller is not
            ' left holding a half-valid connection.
            If Not conexionBDA Then
                miConexionBDA.closeConex()
                miConexionBDA.CadenaConexion = ""
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns True when closing may go ahead: at once if there are no changes, after a successful
    ''' save on Yes, or after dropping the changes on No; Cancel or a failed save returns False.
    ''' </summary>
    Friend Function confirCerrar(ByRef eseProyecto As clsProyectoTrasero, _
                                  ByRef bHayCambios As Boolean, _
                                  ByVal sMensaje As String) As Boolean
        confirCerrar = True
        If Not eseProyecto.HayCambios Then Exit Function
        Select Case MsgBox(sMensaje, MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, APLI_GENE_GUARDARPROYECTO)
            Case MsgBoxResult.Yes : Return guardaProyecto(eseProyecto)
            ' Clearing the flag means later checks treat the discarded changes as handled.
            Case MsgBoxResult.No : eseProyecto.HayCambios = False
            Case MsgBoxResult.Cancel : Return False
        End Select
    End Function

    ''' <summary>
    ''' gestiona grabar proyecto. Si no esta definida la ruta del proyecto lanza el guardarComo
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function guardaProyecto(ByRef eseProyecto As clsProyectoTrasero) As Boolean
        'eseProyecto:proyecto a guardar 
        If InStr(eseProyecto.Archivo.NombreArchivo, APLI_TRASERO_NUEVOPROYECTO) > 0 OrElse _
            eseProyecto.Archivo.NombreArchivo = "" Then
            ' A name that is empty or still holds the new-project marker has no real file behind
            ' it, so the user is sent to the Save As dialog.
            guardaProyecto = guardaProyectoComo(eseProyecto)
        Else
            ' Otherwise the project rewrites its current file.
            Return eseProyecto.ficheroEscribe
        End If
    End Function

    ''' <summary>
    ''' graba proyecto con cuadros de dialogo
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' creado 2,4Beta 03-2011
    ''' </remarks>
    Public Function guardaProyectoComo(ByRef eseProyecto As clsProyectoTrasero) As Boolean
        ' Static, so the folder of the last successful save is offered again on the next call
        ' while the project has no folder of its own.
        Static sDirArchivo As String = ""
        Dim firstDir As String
        Dim sArchivo As New clsArchivo
        Dim sNombreArchivo As String
        Dim sExtensionArchivo As String
        Dim sFiltroArchivo As String

        firstDir = dirActual()
        guardaProyectoComo = False
        sFiltroArchivo = APLI_TRASERO_FILTROPROYECTO
        ' If the project's folder is empty or no longer found, the remembered folder (or the
        ' current one) is used with the project name and the default extension.
        If buscaDir(eseProyecto.Archivo.PathArchivo, FileAttribute.Directory) = "" OrElse eseProyecto.Archivo.PathArchivo = "" Then
            If sDirArchivo = "" Then sDirArchivo = dirActual()
            sNombreArchivo = eseProyecto.Nombre()
            sExtensionArchivo = EXTENSION_PROYECTO
        Else
            'si hay dir del archivo, lo usamos i el nombre del archivo, y la ext
            sDirArchivo = eseProyecto.Archivo.PathArchivo
            sNombreArchivo = eseProyecto.Archivo.NombreArchivo
            sExtensionArchivo = eseProyecto.Archivo.ExtensionArchivo
        End If

        ' buscaArchivo returns an array and only its first element is used; an empty
        ' NombreCompleto means no file was chosen.
        sArchivo = buscaArchivo(False, _
                                APLI_GENE_ITEM_GUARDAR & " " & _
                                APLI_TRASERO_PROYECTO & " " & _
                                APLI_GENE_ITEM_PREPOSI_COMO & "...", _
                                sDirArchivo, _
                                sNombreArchivo, _
                                sExtensionArchivo, _
                                sFiltroArchivo, _
                                1, _
                                False)(0)
        If sArchivo.NombreCompleto <> "" Then
            If eseProyecto.ficheroEscribe(sArchivo) Then
                sDirArchivo = sArchivo.PathArchivo
                guardaProyectoComo = True
            End If
        End If
        ' The working directory recorded at the start is restored, so the call leaves it as it was
        ' whatever the dialog did.
        ChDir(firstDir)
    End Function
    ''' <summary>
    ''' Widens a date to the bounds of its hydrological year: for a start, 1 October of the year it
    ''' began; for an end, 30 September of the year it ends. For example 15 March 2005 gives 1
    ''' October 2004 as start and 30 September 2005 as end, while 2 November 2005 gives an end of 30
    ''' September 2006.
    ''' </summary>
    Public Function ajustaFechaAnnusHidrologico(ByVal laFechaOri As Date, _
                                                ByVal EsInicioAnnus As Boolean) As Date
        'se emplea en strDataClimoHIddr e itemClimoContinuo
        'pasamos una fecha min y nos devuelve el iniAnnus, y con una max el finAnnus
        Dim nAño As Integer
        Dim nMes As Integer
        Dim nDia As Integer

        nAño = laFechaOri.Year
        nMes = laFechaOri.Month
        nDia = laFechaOri.Day

        If EsInicioAnnus Then
            If nMes < 10 Then nAño -= 1
            nMes = 10
            nDia = 1
        Else
            If nMes > 9 Then nAño += 1
            nMes = 9
            ' nTopeIntervalo is 30, the last day of September.
            nDia = nTopeIntervalo
        End If
        Return New Date(nAño, nMes, nDia)
    End Function
    ''' <summary>
    ''' Formats with the pattern the temporal object carries itself; the overload below derives it
    ''' from the treatment type.
    ''' </summary>
    Public Function fechaConFormato(ByVal eseTemporal As ITratamientoTempo, ByVal F As Date) As String
        Return Format(F, eseTemporal.FormatoFecha)
    End Function

    Public Function fechaConFormato(ByVal eseTrata As Tratamiento_Temporal, ByVal F As Date) As String
        Return Format(F, formatoFecha(eseTrata))
    End Function
    Public Function fechaUltimoDato(ByVal iTempo As ITratamientoTempo) As Date
        Dim nNumDatos As Integer
        Dim nHaciaAtras As Integer

        nNumDatos = numeroIntervalos(iTempo)
        ' The last value starts (count - 1) intervals after FechaInicio. For example, 3 monthly
        ' groups of 5 from January 2000 give a last date of November 2000.
        nHaciaAtras = (nNumDatos - 1) * iTempo.Intervalo
        ' The step unit follows the treatment type, so a hydrological-year series steps by whole
        ' years from FechaInicio.
        Return DateAdd(intervaloFecha(iTempo.TratamientoTemporal), nHaciaAtras, iTempo.FechaInicio)
    End Function
    '
    Public Function formatoFecha(ByVal eseTrata As Tratamiento_Temporal) As String
        Select Case eseTrata
            Case Tratamiento_Temporal.diario
                Return DEF_FORMATOFECHA
            Case Tratamiento_Temporal.mensual
                Return "MM/yyyy"
            Case Tratamiento_Temporal.anual, Tratamiento_Temporal.año_hidro
                Return "yyyy"
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Maps a pattern back to a treatment type; "yyyy" always returns anual, never año_hidro, and
    ''' any unknown pattern falls back to diario.
    ''' </summary>
    Public Function formatoFecha2Trata(ByVal eseFormato As String) As Tratamiento_Temporal
        Select Case eseFormato
            Case "MM/yyyy" : Return Tratamiento_Temporal.mensual
            Case "yyyy" : Return Tratamiento_Temporal.anual
            Case DEF_FORMATOFECHA : Return Tratamiento_Temporal.diario
            Case Else : Return Tratamiento_Temporal.diario
        End Select
    End Function

    ''' <summary>
    ''' Counts leap days between two dates. Both ends are widened to whole calendar years, the
    ''' inclusive day count modulo 365 gives the leap days in those years, and a leap day outside
    ''' the real range is subtracted at each end. For example, 1 January 2000 to 31 December 2001
    ''' gives 731 days, 731 Mod 365 = 1, and no subtraction, so 1.
    ''' </summary>
    Public Function numeroMesesBisiestos(ByVal esaFecha1 As Date, _
                                         ByVal esaFecha2 As Date) As Integer
        Dim eseIni As Date
        Dim eseFin As Date
        Dim nMesesBi As Integer

        eseIni = redondeaFecha(esaFecha1, Tratamiento_Temporal.anual, True)
        eseFin = redondeaFecha(esaFecha2, Tratamiento_Temporal.anual, False)
        nMesesBi = 1 + CInt(DateDiff(DateInterval.Day, eseIni, eseFin))
        'lo pasamos a mesesbisiesto
        nMesesBi = nMesesBi Mod 365
        ' The first year's 29 February is dropped if the start date falls after it.
        If Date.IsLeapYear(esaFecha1.Year) Then
            If esaFecha1 > New Date(esaFecha1.Year, 2, 29) Then nMesesBi -= 1
        End If
        ' The last year's 29 February is dropped if the end date falls before it.
        If Date.IsLeapYear(esaFecha2.Year) Then
            If esaFecha2 < New Date(esaFecha2.Year, 2, 29) Then nMesesBi -= 1
        End If
        Return nMesesBi
    End Function

    Public Function intervaloFecha(ByVal eseTrata As Tratamiento_Temporal) As DateInterval
        Select Case eseTrata
            Case Tratamiento_Temporal.diario
                Return DateInterval.Day
            Case Tratamiento_Temporal.mensual
                Return DateInterval.Month
            ' A hydrological year steps like a calendar year, one Year unit at a time.
            Case Tratamiento_Temporal.anual, Tratamiento_Temporal.año_hidro
                Return DateInterval.Year
            Case Else
                Return DateInterval.Day
        End Select
    End Function
    ''' <summary>
    ''' devuelve primer dia de invierno, siendo el de verano octubre ..septiembre
    ''' </summary>
    ''' <param name="nAño"></param>
    ''' <returns>fecha con primer dia del año</returns>
    ''' <remarks></remarks>
    Public Function primerDiaInvierno(ByVal nAño As Integer) As Date
        Dim FNov As Date
        Dim nNovNbido As Integer
        Dim nNovHasta As Integer

        FNov = New Date(nAño, 11, 1)
        nNovNbido = FNov.DayOfWeek
        If nNovNbido = 0 Then nNovNbido = 7
        nNovHasta = 31 - nNovNbido + 1
        Return New Date(nAño, 10, nNovHasta)
    End Function
    ''' <summary>
    ''' Same calculation as primerDiaInvierno, starting from 1 April, so it returns the last Sunday
    ''' of March.
    ''' </summary>
    Public Function primerDiaVerano(ByVal nAño As Integer) As Date
        Dim FNov As Date
        Dim nNovNbido As Integer
        Dim nNovHasta As Integer

        FNov = New Date(nAño, 4, 1)
        nNovNbido = FNov.DayOfWeek
        If nNovNbido = 0 Then nNovNbido = 7
        nNovHasta = 31 - nNovNbido + 1
        Return New Date(nAño, 3, nNovHasta)
    End Function

    ''' <summary>
    ''' Rounds a date down to the first day or up to the last day of its period: the month, the
    ''' calendar year, or the hydrological year from 1 October to 30 September. Daily dates are
    ''' returned unchanged. For example, rounding 10 February 2004 up by month gives 29 February
    ''' 2004.
    ''' </summary>
    Public Function redondeaFecha(ByVal esaFecha As Date, _
                                  ByVal eseTrata As Tratamiento_Temporal, _
                                  ByVal bRedondeoInferior As Boolean) As Date
        ' Codigo inicialmente tomado de clsValOptiMensual (redondeaFecha)
        '
        Dim nDia As Integer
        Dim nMes As Integer
        Dim nAño As Integer

        nDia = esaFecha.Day
        nMes = esaFecha.Month
        nAño = esaFecha.Year
        Select Case eseTrata
            Case Tratamiento_Temporal.diario
                ' Nada que hacer
            Case Tratamiento_Temporal.mensual
                If bRedondeoInferior Then
                    nDia = 1
                Else
                    nDia = DateTime.DaysInMonth(esaFecha.Year, esaFecha.Month)
                End If
            Case Tratamiento_Temporal.anual
                If bRedondeoInferior Then
                    nMes = 1 : nDia = 1
                Else
                    nMes = 12 : nDia = 31
                End If
            Case Tratamiento_Temporal.año_hidro
                'si octubre.. diciembre el del año+1
                If bRedondeoInferior Then
                    If nMes < 10 Then nAño -= 1
                    nMes = 10 : nDia = 1
                Else
                    If nMes > 9 Then nAño += 1
                    nMes = 9 : nDia = nTopeIntervalo
                End If
        End Select
        Return New Date(nAño, nMes, nDia)
    End Function

    ''' <summary>
    ''' Only rounding up with nInter other than 1 reaches the Select, which returns the last day of
    ''' a block of nInter periods that starts with the period holding the date. In VB f and F are
    ''' the same variable.
    ''' </summary>
    Public Function redondeaFecha(ByVal esaFecha As Date, _
                                   ByVal eseTrata As Tratamiento_Temporal, _
                                   ByVal nInter As Integer, _
                                   ByVal bRedondeoInferior As Boolean) As Date
        Dim nDia As Integer
        Dim nMes As Integer
        Dim nAño As Integer
        Dim F As Date
        'Si el intervalo es 1 no ajustamos nada
        nDia = esaFecha.Day
        nMes = esaFecha.Month
        nAño = esaFecha.Year
        If nInter = 1 Or bRedondeoInferior = True Then Return redondeaFecha(esaFecha, eseTrata, bRedondeoInferior)

        Select Case eseTrata
            Case Tratamiento_Temporal.diario
                If bRedondeoInferior Then
                    Return esaFecha
                Else : Return (DateAdd(DateInterval.Day, nInter - 1, esaFecha))
                End If
            Case Tratamiento_Temporal.mensual
                ' Example with nInter 3 from 10 February 2004: 1 February, plus 3 months is 1 May,
                ' minus one day is 30 April 2004.
                f = New Date(nAño, nMes, 1)
                If bRedondeoInferior Then
                    Return f
                Else
                    f = DateAdd(DateInterval.Month, nInter, f)
                    Return DateAdd(DateInterval.Day, -1, f)
                End If

            Case Tratamiento_Temporal.anual
                f = New Date(nAño, 1, 1)
                If bRedondeoInferior Then Return f
                ' Example with nInter 2 from 2004: 1 January 2004 minus one day is 31 December
                ' 2003, plus 2 years is 31 December 2005.
                f = DateAdd(DateInterval.Day, -1, f)
                f = DateAdd(DateInterval.Year, nInter, f)
                Return f

            Case Tratamiento_Temporal.año_hidro
                ' Months before October belong to the hydrological year that began the previous
                ' October. Example with nInter 2 from 5 November 2004: 1 October 2004, minus one
                ' day is 30 September 2004, plus 2 years is 30 September 2006.
                If nMes < 10 Then nAño -= 1
                f = New Date(nAño, 10, 1)
                If bRedondeoInferior Then Return f
                f = DateAdd(DateInterval.Day, -1, f)
                Return DateAdd(DateInterval.Year, nInter, F)
            Case Else
                Return New Date(nAño, nMes, nDia)
        End Select
    End Function
    ''' <summary>
    ''' Every date that soyVerano rejects counts as winter.
    ''' </summary>
    Function soyInvierno(ByVal laFecha As Date) As Boolean
        soyInvierno = Not soyVerano(laFecha)

    End Function
    ''' <summary>
    ''' Summer is tested with InterAbiertoMax between that year's last Sunday of March and last
    ''' Sunday of October.
    ''' </summary>
    Function soyVerano(ByVal laFecha As Date) As Boolean
        soyVerano = InterAbiertoMax(primerDiaVerano(laFecha.Year), laFecha, primerDiaInvierno(laFecha.Year))
    End Function
    ''' <summary>
    ''' The difference counts calendar boundaries, and adding 1 includes both ends. Integer division
    ''' by Intervalo in VB gives a Double, so Ceiling counts a partial last group. For example,
    ''' months January to December give 12, and with Intervalo 5 the result is 3. Intervalo must be
    ''' positive. A hydrological year starts on 1 October, so both dates are moved three months on
    ''' to bring its boundaries to the 1 January that DateDiff counts.
    ''' </summary>
    Public Function numeroIntervalos(ByVal iTempo As ITratamientoTempo) As Integer
        Dim nNumero As Integer
        Dim nMeses As Integer = If(iTempo.TratamientoTemporal = Tratamiento_Temporal.año_hidro, 3, 0)
        nNumero = DateDiff(intervaloFecha(iTempo.TratamientoTemporal), DateAdd(DateInterval.Month, nMeses, iTempo.FechaInicio), DateAdd(DateInterval.Month, nMeses, iTempo.FechaFinal)) + 1
        nNumero = Math.Ceiling(nNumero / iTempo.Intervalo)
        Return nNumero
    End Function
    ''' <summary>
    ''' VB date literals are month/day/year, so each of these is 1 January of its year.
    ''' </summary>
    Public Const DEF_FECHA As Date = #1/1/1950#
    Public Const FECHA_MIN As Date = #1/1/1900#
    Public Const FECHA_MAX As Date = #1/1/2100#
    Friend Const HIATOenTXT As Integer = 20
    Public Const NADAdeNADA As String = "NULO"
    Public Const VALOR_NULO As Single = -9999
End Module

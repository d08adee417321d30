Imports funGene
Imports funSLUG
Imports funSuiteCH

Public Module funMain

    Sub Main()
        ' Iniciación de variables globales
        ' CARGA VARIABLES
        '   DirTrabajo
        '   idioma -> idiomaAplicacion
        '       oManual
        '   sDirEjemplos
        '   ITÉM, ERR, DIF

        Dim comandLine As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        Dim sTemp As String = eseExe.Location
        Dim i As Integer
        Dim sActual As String = ""
        Dim sTextoExt As String = ""

        On Error GoTo fallo

        bVerAcercaDe = True

        '' Iniciar-mensaje
        If bVerAcercaDe Then
            fSplash = New frmPresenta
            ' Set before the window exists: changing it later rebuilds the window, and under Mono the first one stays on screen.
            fSplash.ShowInTaskbar = False
            fSplash.Show()
            fSplash.Refresh()
        End If

        '' Estableces dirección de trabajo actual.
        ChDir(Windows.Forms.Application.StartupPath)
        ' Takes the drive from the first character of the start path, so the process works from
        ' the program's own folder; a path without a drive letter has no drive to change to.
        If Mid(Windows.Forms.Application.StartupPath, 2, 1) = ":" Then ChDrive(Left(Windows.Forms.Application.StartupPath, 1))

        ' Iniciación directorio de trabajo.
        dirTrabajo = My.Settings.sDirTrabajo
        If dirTrabajo.Trim = "" Then dirTrabajo = dirActual()

        ' -- IDIOMA DE APLICACIÓN
        idiomaAplicacion = My.Settings.idioma
        funSLUG.funDeclara.IdiomaDeLaLibreria = idiomaAplicacion


        '' Buscar Manual
        oManual = New clsArchivo(My.Settings.sDirDatos, "", "", "")
        ' With no stored data path, the Datos folder under the program is used; only its folder
        ' part is kept, because the file name is replaced just below.
        If oManual.NombreCompleto = "" Then oManual.NombreCompleto = System.Windows.Forms.Application.StartupPath + "\Datos\*.pdf"
        '' Select Case-idioma
        Select Case idiomaAplicacion
            ' Only en-US gets the "_eng" manual; every other language, including the default
            ' es-ES, uses the plain name.
            Case Is = "en-US"
                oManual.NombreCompleto = oManual.PathBarra & sNombreManual & "_eng.pdf"
            Case Else
                oManual.NombreCompleto = oManual.PathBarra & sNombreManual & ".pdf"
        End Select
        If buscaDir(oManual.NombreCompleto, FileAttribute.Normal) = "" Then
            ' The splash stops being topmost so the file dialog is not hidden behind it; it is
            ' restored afterwards.
            If bVerAcercaDe Then fSplash.TopMost = False
            oManual = buscaArchivo(True, APLI_GENE_AVISO3 & " " & sNombreApli & "...", _
                                            dirTrabajo, _
                                            oManual.NombreArchivoExtension, _
                                            oManual.ExtensionArchivo, _
                                            "Adobe Portable Document Format (*.pdf)|*.pdf", 1, False)(0)
            ' The chosen file is accepted only if its extension is pdf and its name contains
            ' sNombreManual (case-sensitive); otherwise the program shows an error and ends.
            If oManual.ExtensionArchivo.ToLower = "pdf" AndAlso oManual.NombreArchivo.IndexOf(sNombreManual) > -1 Then
                '' Aprobado
            Else
                MessageBox.Show(APLI_GENE_AVISO2 & "." & vbNewLine & sNombreApli & " " & APLI_GENE_AVISO1_1 & ".", _
                                APLI_GENE_AVISO1, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Call Finalizar(True)
            End If
            If bVerAcercaDe Then
                fSplash.TopMost = True
                fSplash.Refresh()
            End If
        End If

        '' Identificar directorio de trabajo
        If dirTrabajo.Trim = "" Or buscaDir(dirTrabajo, FileAttribute.Normal) = "" Then
            ' The working folder falls back to the manual's folder, one level up when that folder
            ' is Datos, e.g. "C:\App\Datos\" becomes "C:\App\".
            dirTrabajo = oManual.PathBarra
            If dirTrabajo.Length >= 6 AndAlso dirTrabajo.Substring(dirTrabajo.Length - 6).ToLower = "datos\" Then
                dirTrabajo = dirTrabajo.Substring(0, dirTrabajo.Length - 6)
            End If
        End If

        '' Identificar archivo TablasAux.MDB
        If Not buscaDir(oManual.PathBarra & "TablasAux.mdb", FileAttribute.Normal) = "" Then
            ' TablasAux.mdb is only looked for beside the manual; without it oArchiBD stays an
            ' empty clsArchivo.
            oArchiBD = New clsArchivo(oManual.PathBarra & "TablasAux.mdb", "", "", "")
        Else
            oArchiBD = New clsArchivo()
        End If


        '' Iniciación valores de
        ''                          ITÉMAX, ERRMIN y DIFER
        ITEMAX = My.Settings.ITEMAX
        ' Each stored limit goes through controlValorCampo (fields 1, 2 and 3) before use, so a
        ' bad stored value does not reach the solver unchecked.
        ITEMAX = CInt(controlValorCampo(0, 1, ITEMAX.ToString()).ToNumber())
        ERMIN = My.Settings.ERMIN
        ERMIN = CSng(controlValorCampo(0, 2, ERMIN.ToString()).ToNumber())
        DIFER = My.Settings.DIFER
        DIFER = CSng(controlValorCampo(0, 3, DIFER.ToString()).ToNumber())

        '' Mostrar o no las notas
        bVerNotas = My.Settings.bNOTAS

        '' Escribir en el registro el acceso al programa.
        Call EscribeRegistro(sTemp, Windows.Forms.Application.ProductName, _
                             Windows.Forms.Application.ExecutablePath)

        '' Comprobar si el usuario le manda datos
        comandLine = My.Application.CommandLineArgs
        oDirLlamaEx = New clsArchivo
        bLlamadaExt = False


        ' Iniciación directorio de EJemplos.
        dirEjemplos = My.Settings.sDirEjemplos
        If dirEjemplos.Trim = "" Then dirEjemplos = dirTrabajo


        If comandLine.Count > 0 Then
            ' Exactly two arguments starting with "/dir" select an examples folder; each of the
            ' two example projects found there is recorded with EscribeUltimoAcceso.
            If comandLine.Count = 2 AndAlso comandLine(0) = "/dir" Then
                '' Bucar el directorio --> Buscar fichero de pozo, en ese directorio.
                dirEjemplos = comandLine(1)
                If dirEjemplos.Substring(dirEjemplos.Length - 1, 1) <> "\" Then
                    dirEjemplos &= "\"
                End If
                sActual = dirEjemplos & "Primera prueba Slug.pst"
                If Not buscaDir(sActual, FileAttribute.Normal) = "" Then EscribeUltimoAcceso(Windows.Forms.Application.ProductName, sActual, 5)
                sActual = dirEjemplos & "Primera prueba Slug con Pozo 3.pst"
                If Not buscaDir(sActual, FileAttribute.Normal) = "" Then EscribeUltimoAcceso(Windows.Forms.Application.ProductName, sActual, 5)
            Else
                ' Otherwise each argument is sorted by its content; a later argument of the same
                ' kind overwrites an earlier one.
                For Each sActual In comandLine
                    '' HIDRO: Extensión
                    If sActual.ToUpper.Contains("." & EXTENSION_PROYECTO.ToUpper) Then
                        oArchivoEx.NombreCompleto = sActual.Trim
                    ElseIf sActual.ToUpper.Contains(".CNX") Then
                        oDirLlamaEx.NombreCompleto = sActual.Trim
                    Else
                        i = EnMatriz(New String() {"MisSapos"}, sActual)
                        If i >= 0 Then
                            oDirLlamaEx.NombreCompleto = CompruebaRegistro(sActual)
                            If Not oDirLlamaEx.NombreCompleto = "" Then
                                oDirLlamaEx.Nombre = sActual
                            End If
                            ' Set even when the registry lookup finds nothing; it stops Finalizar
                            ' from saving the settings.
                            bLlamadaExt = True
                        End If
                    End If
                Next
            End If
        End If


        ' Fechas Iniciales
        fIni = "01/01/1950"
        ' The end date is one year after today.
        fFin = DateAdd(DateInterval.Year, 1, Today)

        '' CARGAR INDICATIVO PARA TODOS LOS ESPACIOS DE NOMBRES DE LA DLL
        cargaVariables()

        '' // Realizar preguntas al usuario iniciales.
        If bVerAcercaDe Then
            fSplash.TopMost = False
        End If
        If bLlamadaExt Then
            Select Case oDirLlamaEx.Nombre
                Case "MisSapos"
            End Select
        End If

        fSlug = New frmSlug()
        ' Blocks until the main window closes; Finalizar then ends the process with End, so
        ' nothing after it runs.
        fSlug.ShowDialog()
        Call Finalizar(True)
        Exit Sub


fallo:
        Select Case Err.Number
            Case 0
                Exit Sub
            Case 7
                MessageBox.Show(APLI_GENE_AVISO4 & " " & FileVersionInfo.GetVersionInfo(sTemp).ProductName & _
                                vbNewLine & APLI_GENE_AVISO5, APLI_GENE_AVISO1, _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                Call Finalizar(True)
            Case 20
                '' IGNORAR
                Exit Sub
            Case 52
                '' IGNORAR
                Resume Next
            Case 666
                Call Finalizar(True)
            Case Else
                sTextoExt = Err.Source & "   " & CStr(Err.Number) & "   " & Err.Description
                MsgBox("procedure: Main " & sTextoExt)
                Resume Next
        End Select

    End Sub

    Public Sub Finalizar(ByVal bFin As Boolean)

        '' Cerrar llamadas
        If bLlamadaExt Then
            '' Espero que le elija el usuario salir.
        Else
            '' Guardar-última-ruta
            If dirTrabajo <> "" Then My.Settings.sDirTrabajo = dirTrabajo
            ' The full manual path is stored in sDirDatos and read back as oManual at the next
            ' start.
            My.Settings.sDirEjemplos = dirEjemplos
            My.Settings.sDirDatos = oManual.NombreCompleto
            My.Settings.idioma = idiomaAplicacion
            '' ITEMAX, ERR y DIF (cte)
            My.Settings.ITEMAX = ITEMAX
            My.Settings.ERMIN = ERMIN
            My.Settings.DIFER = DIFER
            My.Settings.bNOTAS = bVerNotas
            My.Settings.Save()
        End If


        ' Both forms are closed before End stops the process.
        If Not fSplash Is Nothing AndAlso Not fSplash.IsDisposed Then fSplash.Close() : fSplash = Nothing
        If Not fSlug Is Nothing AndAlso Not fSlug.IsDisposed Then fSlug.Close() : fSlug = Nothing

        End

    End Sub

End Module

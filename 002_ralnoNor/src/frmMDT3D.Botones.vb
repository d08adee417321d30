' Button handlers for a form that builds a 3D lithology model, sharing state on the form and in
' ElProyecto3D. Button7 reads each profile's Access database and creates one byte grid per
' positive LITO code in misMallas, with the codes in aLitos. It also adds one row per borehole and
' contact point to miTablaPuntos, storing grid row and column rather than coordinates. Button8
' turns occupied cells into a point layer. Button11 interpolates rasters into misRaster from
' polygon bodies, using those grids and rows, and Button13 exports them. Each step therefore
' depends on Button7 having run first, and on Button11 for the export.
Imports System.Windows.Forms

Imports System.Data
Imports System.Data.OleDb

Imports System.Collections.ObjectModel

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Color

Imports System.IO

Imports funGene
Imports funGene.funMates
Imports funGene.funDeclara
Imports funGene.funADO
Imports funGene.funMisce
Imports funGene.funGene
Imports funGene.funRegis

Imports funGene.modVectores
Imports funGene.clsArchivo
Imports funGene.clsGeoPunto
Imports funGene.clsGeoLinea
Imports funGene.clsGeoRectangulo
Imports funGene.clsGeoPoligono

Imports brimeTec
Imports brimeTec.FunShapes
Imports brimeTec.FunCapas
Imports brimeTec.FunDrawingLine
Imports brimeTec.FunDrawingPoint
Imports brimeTec.FunDrawingRectangle
Imports brimeTec.FunDrawingPolyLine
Imports brimeTec.FunDrawingPolygon
Imports brimeTec.FunDibuBasico
Imports brimeTec.FunDibu
Imports brimeTec.FunEstadistica
Imports brimeTec.FunIlustra
Imports brimeTec.FunMDT


Partial Public Class frmMDT3D
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies visible line shapes whose bounding rectangle intersects the project rectangle into
    ''' miTablaLin, with their record number and length. The grid's AllowNew is switched on only
    ''' while rows are added.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        '' Toma las polilineas de perfiles y las mete en la tabla
        If ElProyecto3D.CapaLin IsNot Nothing Then
            If ElProyecto3D.CapaLin.Tipo_Elemento = TipoFormas.Lineas Then
                '' abrimos solo lectura
                If Not ElProyecto3D.CapaLin.ModoEdicion Then
                    If ElProyecto3D.CapaLin.FileOpen Then

                        Dim oFila As Data.DataRow
                        Dim oFila2 As Data.DataRow
                        Dim miShape As clsShape

                        ctlDataGrid_1.AllowNew = True

                        Dim contador As Integer = 0
                        For Each oGeo As clsGeoRectangulo In ElProyecto3D.CapaLin.Enumera
                            If oGeo.Visible Then
                                If funTopo.interSect(oGeo, ElProyecto3D.miRect) Then
                                    ' IDE is treated as 1-based while ItemShape takes a zero-based
                                    ' index, so an element with IDE 1 is fetched as item 0.
                                    miShape = ElProyecto3D.CapaLin.ItemShape(oGeo.IDE - 1)
                                    If miShape IsNot Nothing Then
                                        oFila = ElProyecto3D.CapaLin.devuelveFila(contador, miShape)
                                        oFila2 = miTablaLin.NewRow
                                        oFila2("Recno") = oFila("__RECNO__")
                                        oFila2("Largo") = oFila("__LONGITUD__")
                                        miTablaLin.Rows.Add(oFila2)
                                        oFila2 = Nothing
                                    End If
                                End If
                            End If
                            ' Incremented for every enumerated element, hidden or not, so it
                            ' always matches the element's position when passed to devuelveFila.
                            contador += 1
                        Next
                        ctlDataGrid_1.AllowNew = False
                    End If
                End If
                ' Runs for any line layer, even when the edit-mode or FileOpen checks skipped the
                ' loop.
                ElProyecto3D.CapaLin.FileClose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prepares GroupBox3 for generating the elevation file. GroupBox4 is disabled, and the path is
    ''' prefilled with ArchiContactos only if that file exists on disk.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        '' primero los datos de la generación
        GroupBox3.Visible = True
        GroupBox4.Enabled = False
        If ElProyecto3D.ArchiContactos <> "" AndAlso buscaDir(ElProyecto3D.ArchiContactos, FileAttribute.Normal) <> "" Then
            txtBuscar_1.Text = ElProyecto3D.ArchiContactos
        Else
            txtBuscar_1.Text = ""
        End If

        '   Grupo
        '   Label
        '   N_datos
        '   lista_datos
        GroupBox3.Text = "Generación de fichero de cotas"
        ' Shows the neighbour-count controls and hides Label9 and txtDatos_0; Button12 sets
        ' exactly the opposite visibility.
        Label8.Visible = True
        NumericUpDown_2.Visible = True
        Label6.Visible = True
        Label9.Visible = False
        txtDatos_0.Visible = False
    End Sub

    ''' <summary>
    ''' Opens the first checked profile in frmMDTCorteDeSondeos and, on OK, stores the edited
    ''' profile in misPerfiles. In Lista_1, a DarkBlue item marks a profile already added to the
    ''' project.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim otem As vTipoDuploObjeto
        Dim estabadentro As Boolean
        Dim miPerfil As clsPerfil
        Dim oitem As Object
        Dim losIndices As Integer
        ' busca los perfiles que se van a usar como contactos
        If Lista_1.CheckedItems.Count > 0 Then
            ' Only the first checked item is used, even when several are checked.
            oitem = Lista_1.CheckedItems(0)
            losIndices = Lista_1.Items.IndexOf(oitem)
            otem = CType(oitem, vTipoDuploObjeto)
            miPerfil = CType(otem.oDato, clsPerfil)
            ' Captured before the dialog opens so that, on OK, the old profile object is removed
            ' before the new one is added, keeping one entry per item.
            estabadentro = (Lista_1.ColorItem(losIndices) = Color.DarkBlue)

            Dim frmDatos As New frmMDTCorteDeSondeos(_miVista, aMDT, miPerfil, True)
            If frmDatos.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                If estabadentro Then ElProyecto3D.misPerfiles.Remove(miPerfil)

                miPerfil = frmDatos.Perfil
                ElProyecto3D.misPerfiles.Add(miPerfil)
                miPerfil = Nothing
                ' Colouring the item marks it as added, so a later edit of the same item replaces
                ' its profile instead of duplicating it.
                Lista_1.ColorItem(losIndices) = Color.DarkBlue
                Lista_1.Invalidate()

                ElProyecto3D.HayCambios = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Makes two passes over the profiles' databases. The first collects the distinct positive LITO
    ''' codes and creates one grid per code. The second counts borehole points per cell, logs
    ''' repeated cells and fills miTablaPuntos. Contact points are then added from ArchiContactos.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        '' generar mallas individuales para los parámetros de contacto
        Dim aSQL As String
        Dim cxion As OleDbConnection

        ' Codes and grids from any earlier run are discarded; miTablaPuntos is not cleared here.
        aLitos.Clear()
        misMallas = New Collection

        If ElProyecto3D.misPerfiles.Count > 0 Then

            Dim oFila As Data.DataRow
            Dim aMDB As String
            Dim oLito As Integer
            Dim miStr As String
            Dim miMalla As clsMallaByte
            Dim laTabla As DataTable


            For Each miPerfil As clsPerfil In ElProyecto3D.misPerfiles
                ' A profile whose database file is not found under Archivos is skipped without
                ' notice, in both passes.
                aMDB = ElProyecto3D.oDirZona + "Archivos\" + miPerfil.ArchiMDB.NombreArchivoExtension
                If buscaDir(aMDB, FileAttribute.Normal) <> "" Then
                    aSQL = ""
                    ' Jet 4.0 OLE DB connection string for an Access database.
                    aSQL += "Provider=Microsoft.Jet.OLEDB.4.0;"
                    aSQL += "Data Source=" + aMDB + ";"

                    cxion = New OleDbConnection(aSQL)
                    miStr = "SELECT DISTINCT LITO FROM DATOS ORDER BY LITO;"
                    laTabla = SacaTabla(cxion, miStr)
                    If laTabla IsNot Nothing Then
                        For Each oFila In laTabla.Rows
                            oLito = CType(oFila("LITO"), Integer)
                            ' Codes of zero or below are never given a grid.
                            If oLito > 0 Then
                                If Not aLitos.Contains(oLito) Then
                                    aLitos.Add(oLito)
                                End If

                            End If
                        Next
                    End If
                End If
            Next
            If aLitos.Count > 0 Then
                ' Sorting makes grids be added in ascending code order, so misMallas(1), used by
                ' Button13, is the grid of the lowest code.
                aLitos.Sort()
                For Each oLito In aLitos
                    ' Every grid spans the whole project rectangle with PasoMalla as the cell size
                    ' on both axes, keyed by the code as text; for example, code 12 gets key "12".
                    miMalla = New clsMallaByte(ElProyecto3D.miRect.xMin, ElProyecto3D.miRect.yMin, ElProyecto3D.miRect.xMax, ElProyecto3D.miRect.yMax, ElProyecto3D.PasoMalla, ElProyecto3D.PasoMalla, 0, True)
                    misMallas.Add(miMalla, oLito.ToString)
                Next
            Else
                ' With no positive codes, the method leaves before the log file is created.
                DaButi()
                Exit Sub
            End If

            Dim oFil As Data.DataRow

            Dim miRepes As clsArchivo
            Dim elArchiRepes As String
            Dim elWriter As StreamWriter

            Dim MiMsg As String
            Dim lID As Integer
            Dim miFila As Integer, miColu As Integer
            Dim miX As Double, miY As Double

            ' The name is stamped with the current date and time to the second, so each run writes
            ' its own log.
            elArchiRepes = ElProyecto3D.oDirZona + "Archivos\ListaRepes_" + _
                Format(Now, "yyyyMMdd_HHmmss") + ".txt"

            miRepes = New clsArchivo(elArchiRepes, "", "", "")
            ' append is False, so an existing file of the same name is overwritten; the path and
            ' name are written first as a header.
            elWriter = New StreamWriter(elArchiRepes, False, System.Text.Encoding.ASCII)
            elWriter.WriteLine(miRepes.PathArchivo)
            elWriter.WriteLine(miRepes.NombreArchivoExtension)
            ' The Finally block closes the log even if a row conversion throws.
            Try

                For Each miPerfil As clsPerfil In ElProyecto3D.misPerfiles
                    aMDB = ElProyecto3D.oDirZona + "Archivos\" + miPerfil.ArchiMDB.NombreArchivoExtension
                    If buscaDir(aMDB, FileAttribute.Normal) <> "" Then
                        aSQL = ""
                        aSQL += "Provider=Microsoft.Jet.OLEDB.4.0;"
                        aSQL += "Data Source=" + aMDB + ";"
                        cxion = New OleDbConnection(aSQL)

                        ' Ordering by ID and then COTA descending means that, within a borehole,
                        ' higher points reach a shared cell first and so get lower ORDEN values.
                        miStr = "SELECT SONDEOS.ID, X, Y, LITO, DATOS.COTA FROM SONDEOS INNER JOIN DATOS ON SONDEOS.ID = DATOS.ID ORDER BY DATOS.ID, DATOS.COTA DESC;"
                        laTabla = SacaTabla(cxion, miStr)
                        If laTabla IsNot Nothing Then
                            ' The profile's name precedes its repeat lines in the log.
                            elWriter.WriteLine(miPerfil.ArchiMDB.NombreArchivo)
                            For Each oFila In laTabla.Rows
                                lID = CType(oFila("ID"), Integer)
                                oLito = CType(oFila("LITO"), Integer)
                                If oLito > 0 Then

                                    ' The key always exists: the join returns a subset of the
                                    ' DATOS codes collected in the first pass from the same file.
                                    miMalla = CType(misMallas.Item(oLito.ToString), clsMallaByte)

                                    miY = CType(oFila("Y"), Double)
                                    miX = CType(oFila("X"), Double)
                                    miFila = miMalla.numFila(miY)
                                    miColu = miMalla.numColu(miX)
                                    ' The cell value becomes the point's ordinal in that cell. For
                                    ' example, a second point of code 3 landing in an already
                                    ' counted cell raises it to 2, and a log line is written.
                                    miMalla.aMatriz(miFila, miColu) += 1
                                    If miMalla.aMatriz(miFila, miColu) > 1 Then
                                        ' The ID and code are right-aligned to width 5, followed
                                        ' by how many times the cell has been hit.
                                        MiMsg = String.Format("ID:{0,5}", lID.ToString) + " " + _
                                                String.Format("Lito: {0,5}", oLito.ToString) + " " + _
                                                String.Format("{0,5} veces", miMalla.aMatriz(miFila, miColu).ToString)

                                        elWriter.WriteLine(MiMsg)
                                    End If

                                    oFil = miTablaPuntos.NewRow
                                    oFil("LITO") = oLito
                                    oFil("ORDEN") = miMalla.aMatriz(miFila, miColu)
                                    ' Grid column and row are stored in place of coordinates;
                                    ' Button11 filters these rows by cell ranges using these
                                    ' columns.
                                    oFil("X") = miColu
                                    oFil("Y") = miFila
                                    oFil("COTA") = CType(oFila("COTA"), Integer)
                                    miTablaPuntos.Rows.Add(oFil)
                                    oFil = Nothing
                                End If
                            Next
                        End If
                    End If
                Next
            Finally
                elWriter.Close()
            End Try

            Dim elProcess As Process

            '' insertamos los contactos
            aMDB = ElProyecto3D.ArchiContactos
            If buscaDir(aMDB, FileAttribute.Normal) <> "" Then
                aSQL = ""
                aSQL += "Provider=Microsoft.Jet.OLEDB.4.0;"
                aSQL += "Data Source=" + aMDB + ";"

                cxion = New OleDbConnection(aSQL)
                miStr = "SELECT X, Y, LITO, COTA FROM CONTACTOS ORDER BY LITO;"

                laTabla = SacaTabla(cxion, miStr)
                If laTabla IsNot Nothing Then
                    For Each oFila In laTabla.Rows
                        oLito = CType(oFila("LITO"), Integer)
                        If oLito > 0 AndAlso aLitos.Contains(oLito) Then

                            ' Grids exist only for codes found in the profiles' DATOS tables, so
                            ' contact codes without a grid are skipped.
                            miMalla = CType(misMallas.Item(oLito.ToString), clsMallaByte)

                            miY = CType(oFila("Y"), Double)
                            miX = CType(oFila("X"), Double)
                            miFila = miMalla.numFila(miY)
                            miColu = miMalla.numColu(miX)
                            ' Unlike borehole points, a contact does not increment the cell; the
                            ' cell is set to fMax of 255 and its current value, and that same
                            ' value is written as ORDEN.
                            miMalla.aMatriz(miFila, miColu) = fMax(255, CInt(miMalla.aMatriz(miFila, miColu)))

                            oFil = miTablaPuntos.NewRow
                            oFil("LITO") = oLito
                            oFil("ORDEN") = miMalla.aMatriz(miFila, miColu)
                            oFil("X") = miColu
                            oFil("Y") = miFila
                            oFil("COTA") = CType(oFila("COTA"), Integer)
                            miTablaPuntos.Rows.Add(oFil)
                            oFil = Nothing

                        End If
                    Next
                End If
            End If

            ' The log is started as a process so that the system opens it for viewing.
            If buscaDir(miRepes.NombreCompleto, FileAttribute.Normal) <> "" Then
                elProcess = New Process
                elProcess.StartInfo.FileName = miRepes.NombreCompleto
                elProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                elProcess.Start()
            End If

        End If
        ' Reached whether or not any profiles existed.
        DaButi()
    End Sub

    ''' <summary>
    ''' Creates one point per occupied cell of every grid and sends them out as a point layer. The
    ''' running counter gives each point an ID that is unique across all codes, and misPntos holds
    ''' the matching attribute rows.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ''
        '' generar los puntos de cuerpos para cada litología
        '' basado en los puntos por contacto.
        '' para esto se usan todas las mallas.
        '' pueden llegar a ser muchos puntos
        '' consumiendo quizás mucha memoria.
        ''

        Dim miCampos As New ArrayList
        oQueCuerpos = Nothing
        Lista_2.Items.Clear()

        ' Needs aLitos and misMallas to have been filled by Button7.
        If aLitos.Count > 0 And misMallas.Count > 0 Then
            Lista_2.CheckOnClick = False
            Lista_2.SelectionMode = SelectionMode.One
            Lista_2.CheckOnlyOne = True
            Lista_2.BeginUpdate()
            Dim miMalla As clsMallaByte
            Dim contador As Integer = 0
            Dim miLitRa As ArrayList
            Dim misPntos As ArrayList

            miLitRa = New ArrayList
            misPntos = New ArrayList
            miCampos = New ArrayList

            miCampos.Add(New clsCampo("ID", "System.Int32", 11, 0, "", False, False, ""))
            miCampos.Add(New clsCampo("LITO", "System.Int32", 11, 0, "", False, False, ""))

            For Each miLitToBucle As Integer In aLitos
                If miLitToBucle > 0 Then
                    miMalla = CType(misMallas.Item(miLitToBucle.ToString), clsMallaByte)
                    Dim cont2 As Integer = 0
                    ' Grid rows and columns are indexed from 1.
                    For miRow As Integer = 1 To miMalla.Filas
                        For miColu As Integer = 1 To miMalla.Colus
                            If miMalla.aMatriz(miRow, miColu) > 0 Then
                                contador += 1
                                cont2 += 1
                                ' The cell indices are converted back to map coordinates, so each
                                ' point sits at its cell.
                                Dim asNQ As Single = miMalla.Y_UTM(miRow)
                                Dim asEQ As Single = miMalla.X_UTM(miColu)
                                Dim elPunto As New clsShapePunto(asEQ, asNQ)
                                elPunto.IDE = contador
                                miLitRa.Add(elPunto)
                                elPunto = Nothing

                                ' Each attribute row follows the field order of miCampos: ID, then
                                ' LITO.
                                misPntos.Add(New Object() {contador, miLitToBucle})
                            End If
                        Next
                    Next

                    ' Only codes with at least one occupied cell are listed, for example
                    ' "Litología 3 (120 puntos)".
                    If cont2 > 0 Then
                        Dim miStr As String
                        miStr = "Litología " + miLitToBucle.ToString + " (" + cont2.ToString + " puntos)"
                        Lista_2.Add(New vTipoDuplo(miLitToBucle, miStr), Color.DarkBlue)
                    End If
                End If
            Next

            Lista_2.EndUpdate()

            If miLitRa.Count > 0 Then
                Dim otraLista As clsCapaShape
                ' The layer is passed through TengoUnSapo, along with the Varios folder of the
                ' zone, only when it was created with a non-empty name.
                otraLista = creaCapaShape(TipoFormas.Puntos, "Delimitación de cuerpos (puntos)", miCampos, miLitRa, misPntos)
                If otraLista IsNot Nothing Then
                    If otraLista.Nombre <> "" Then
                        RaiseEvent TengoUnSapo(otraLista, ElProyecto3D.oDirZona + "Varios")
                    End If
                End If
            End If

        End If
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
    End Sub

    ''' <summary>
    ''' Builds a line layer holding one closed polyline around the project rectangle. The fifth
    ''' point repeats the first to close the ring, and the single shape carries ID 1.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Dim newMarco As clsCapaShape
        Dim losCampos As ArrayList
        Dim laRefe As Object()

        Dim losPoints() As PointF = New PointF() {New PointF(ElProyecto3D.miRect.xMin, ElProyecto3D.miRect.yMin), _
                New PointF(ElProyecto3D.miRect.xMin, ElProyecto3D.miRect.yMax), _
                New PointF(ElProyecto3D.miRect.xMax, ElProyecto3D.miRect.yMax), _
                New PointF(ElProyecto3D.miRect.xMax, ElProyecto3D.miRect.yMin), _
                New PointF(ElProyecto3D.miRect.xMin, ElProyecto3D.miRect.yMin)}

        Dim laShape As clsShapePolilinea
        Dim misShapes As ArrayList

        misShapes = New ArrayList

        laShape = creaPolilinea(1, losPoints)
        misShapes.Add(laShape)

        losCampos = New ArrayList
        losCampos.Add(New clsCampo("ID", "System.Int32", 11, 0, "", False, False, ""))

        ' The attribute row {1} matches the single ID field declared above.
        laRefe = New Object() {1}
        Dim laRefer As ArrayList
        laRefer = New ArrayList
        laRefer.Add(laRefe)
        newMarco = creaCapaShape(TipoFormas.Lineas, "Marco " + ElProyecto3D.Nombre, losCampos, misShapes, laRefer)

        If newMarco IsNot Nothing Then
            If newMarco.Nombre <> "" Then
                RaiseEvent TengoUnSapo(newMarco, ElProyecto3D.oDirZona + "Varios")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each polygon in the bodies layer names a code through its IDE and gets its own polygon grid.
    ''' The miTablaPuntos rows of that code falling inside the polygon's cell range are loaded into
    ''' it, and it is interpolated into a raster for misRaster.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        '' calcula todos
        misRaster = New ArrayList
        If ElProyecto3D.ArchiCuerpos <> "" Then
            If buscaDir(ElProyecto3D.ArchiCuerpos, FileAttribute.Normal) <> "" Then
                Dim miArchi As clsArchivo
                Dim miCapa As clsCapaShape
                Dim miPunto As funMDT.vPuntoVecino
                Dim miMallaPoli As clsMallaPoly

                miArchi = New clsArchivo(ElProyecto3D.ArchiCuerpos, "", "", "")
                miCapa = CType(cargaCapaDesdeArchi(TipoCapa.tipoShape, miArchi), clsCapaShape)
                Dim lasShapes As ArrayList
                lasShapes = devuelveElementosDeCapa(miCapa)

                If lasShapes.Count > 0 Then
                    '' formula de cálculo (usando las mallas)
                    Dim miLito As Integer
                    Dim miMallaByte As clsMallaByte

                    Dim abajoFila As Integer, abajoColu As Integer
                    Dim arribaFila As Integer, arribaColu As Integer
                    Dim oDatatable As DataRow()

                    For Each litoShape As clsShapePoligono In lasShapes
                        ' The polygon's IDE must match a code key created in misMallas by Button7.
                        miLito = litoShape.IDE
                        If miLito > 0 Then
                            miMallaByte = CType(misMallas.Item(miLito.ToString), clsMallaByte)

                            ' Using the code grid's cell size keeps the polygon grid aligned with
                            ' the stored cell indices.
                            miMallaPoli = New clsMallaPoly(litoShape, miMallaByte.PasoMallaX, miMallaByte.PasoMallaY, 0, True, False)

                            ' The polygon's bounding box is converted into a cell range on the
                            ' code grid.
                            abajoFila = miMallaByte.numFila(litoShape.yMin)
                            abajoColu = miMallaByte.numColu(litoShape.xMin)
                            arribaFila = miMallaByte.numFila(litoShape.yMax)
                            arribaColu = miMallaByte.numColu(litoShape.xMax)

                            ' X and Y hold cell indices. For example, code 3 with columns 10 to 20
                            ' and rows 5 to 15 gives "LITO = 3 AND 10 <= X AND X <= 20 AND 5 <= Y
                            ' AND Y <= 15".
                            oDatatable = miTablaPuntos.Select("LITO = " + miLito.ToString + " AND " + _
                               abajoColu.ToString + " <= X  AND X <= " + arribaColu.ToString + _
                                " AND " + abajoFila.ToString + " <= Y  AND Y <= " + arribaFila.ToString)

                            If oDatatable.Count > 0 Then
                                For Each oFila As DataRow In oDatatable
                                    ' The upper bounds are reused as scratch variables, which is
                                    ' possible because the filter string was built already.
                                    arribaFila = CType(oFila.Item("Y"), Integer)
                                    arribaColu = CType(oFila.Item("X"), Integer)

                                    ' Shifts to indices local to the polygon grid, starting at 1.
                                    ' With abajoFila 5, a point in row 7 becomes row 3.
                                    arribaFila = arribaFila - abajoFila + 1
                                    arribaColu = arribaColu - abajoColu + 1

                                    Dim MiCota As Integer = CType(oFila.Item("COTA"), Integer)
                                    '' debe partir de cero y abajo 1, no es lo mismo.
                                    miPunto = New funMDT.vPuntoVecino(arribaColu, arribaFila, MiCota, 0)
                                    ' nID carries ORDEN, meaning either the point's ordinal within
                                    ' its cell or the value set for a contact.
                                    miPunto.nID = CType(oFila.Item("ORDEN"), Integer)
                                    miMallaPoli.metePuntoPaLaSaca(miPunto, True)
                                    miPunto = Nothing
                                Next

                                If miMallaPoli.Count > 0 Then
                                    '' ponemos nombre, interpolamos raster,
                                    '' y lo metemos en miMalla
                                    miMallaPoli.Nombre = miLito.ToString
                                    ' Cells left without a value are marked -9999.
                                    miMallaPoli.ValorNulo = -9999
                                    ' Method 1 when optMetodo_1 is checked, otherwise method 2;
                                    ' the neighbour count comes from NumericUpDown_3.
                                    Dim ElMetodo As Byte = If(optMetodo_1.Checked, 1, 2)
                                    Dim cuantosVecinos As Integer = NumericUpDown_3.Value

                                    FunMDT.calculaRaster(ElMetodo, cuantosVecinos, miMallaPoli)
                                    ' Only polygon grids that received points are interpolated and
                                    ' kept.
                                    misRaster.Add(miMallaPoli)
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        End If
        DaButi()
    End Sub

    ''' <summary>
    ''' Mirrors Button5 for the bodies layer. GroupBox7 is disabled, and the path is prefilled with
    ''' ArchiCuerpos only if that file exists.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click

        '' primero los datos de la generación
        GroupBox3.Visible = True
        GroupBox7.Enabled = False

        If ElProyecto3D.ArchiCuerpos <> "" AndAlso buscaDir(ElProyecto3D.ArchiCuerpos, FileAttribute.Normal) <> "" Then
            txtBuscar_1.Text = ElProyecto3D.ArchiCuerpos
        Else
            txtBuscar_1.Text = ""
        End If

        '   Grupo
        '   Label
        '   N_datos
        '   lista_datos
        GroupBox3.Text = "Generación de capa de cuerpos"

        Label8.Visible = False
        NumericUpDown_2.Visible = False
        Label6.Visible = False
        Label9.Visible = True
        txtDatos_0.Visible = True
    End Sub

    ''' <summary>
    ''' Writes misMallas's first grid and every raster in misRaster to a 3D grid file under the
    ''' zone's Archivos folder.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        '' exportar a 3d y verla
        Dim lumMalla As Integer
        If misMallas IsNot Nothing Then
            If misMallas.Count > 0 Then
                lumMalla = 1
            End If
        End If

        ' lumMalla is 1 only when misMallas holds grids; combined by And with the Boolean, the
        ' condition is non-zero only when there are also rasters.
        If lumMalla And misRaster.Count > 0 Then
            Dim miMalla3D As clsMalla3D
            Dim miArchi As clsArchivo
            miArchi = New clsArchivo(ElProyecto3D.oDirZona + "Archivos\*." + clsMalla3D.miExtension, "", "", "")
            miMalla3D = New clsMalla3D
            ' Collection items start at 1, so this is the grid added first, that is, the lowest
            ' code after sorting.
            miMalla3D.escribeFichero(miArchi, CType(misMallas(1), clsMallaByte), misRaster)
        End If


    End Sub

    ''' <summary>
    ''' Stores the layer behind the chosen combo item in project slot 1 or 2, depending on which
    ''' combo raised the event, and marks the project as changed.
    ''' </summary>
    Private Sub cmbDatos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDatos_1.SelectedIndexChanged, cmbDatos_2.SelectedIndexChanged
        Dim unComb As ComboBox
        unComb = CType(sender, ComboBox)

        Dim otem As vTipoDuploObjeto
        Dim miVal As Object
        miVal = unComb.SelectedItem
        otem = CType(miVal, funGene.funDeclara.vTipoDuploObjeto)
        Dim listado As clsCapaShape
        listado = CType(otem.oDato, clsCapaShape)
        Dim labas As Integer
        If listado IsNot Nothing Then
            ' cmbDatos_1 maps to slot 1; any other sender maps to slot 2.
            labas = If(sender Is cmbDatos_1, 1, 2)
            ElProyecto3D.meteCapa(labas, listado)
            ElProyecto3D.HayCambios = True
        End If

    End Sub

    ''' <summary>
    ''' Switches the padlock image and enables or disables the matching data grid. A checked padlock
    ''' locks its grid: index 1 controls ctlDataGrid_1, and any other index controls ctlDataGrid_2.
    ''' </summary>
    Private Sub chkCandado_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCandado_1.CheckedChanged, chkCandado_2.CheckedChanged
        Dim unchkCandado As CheckBox
        unchkCandado = CType(sender, CheckBox)
        Dim queTabla As Integer
        queTabla = getIndex(unchkCandado.Name)

        If unchkCandado.Checked Then
            unchkCandado.Image = My.Resources.lock
        Else
            unchkCandado.Image = My.Resources.lock_open
        End If
        If queTabla = 1 Then
            ctlDataGrid_1.Enabled = Not unchkCandado.Checked
        Else
            ctlDataGrid_2.Enabled = Not unchkCandado.Checked
        End If
    End Sub

End Class

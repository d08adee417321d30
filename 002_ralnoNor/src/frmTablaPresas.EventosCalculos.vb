' The form's event handlers drive a table of possible dams, and it also holds batch routines that
' recompute stored dam data. Load sets up layout, control arrays, the table index and the filter,
' then calls asignaTabla, and only after that sets bMeMeto, which lets Move and Resize repaint.
' The title label's mouse events drag a panel, sharing bMuevePanta and the grab offsets. The
' option buttons raise BotonPulsado or open the PDF sheet or photo window for row numLin of
' wTablaPresas. The batch routines read rows through Jet OLE DB, run calculaPresas for each row,
' write shapefiles and save the results back to the same rows.
Option Strict Off
Option Explicit On

Imports funGene.funSistemas
Imports brimeTec
Imports funPresas
Imports funGene

Partial Public Class frmTablaPresas
    Inherits System.Windows.Forms.Form

    '<0-->Presas existentes: 1-> Cerradas; 2-> Antiguos puntos de agua; 3-> Mapa de presas y balsas 
    '        4-> Arroyos; 5-> Vertidos; 6-> Autorizaciones de Toma (aACH, 2001); 7-> Arroyos 2;  8-> Depuradoras
    '        9-> Centrales Hidroeléctricas (?)


    Private Sub DataGrid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.DoubleClick
    End Sub
    ''' <summary>
    ''' Selecting the row of the current cell highlights the whole record rather than a single cell.
    ''' </summary>
    Private Sub DataGrid1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseClick
        '<INFO> Seleccions sengera.
        DataGrid1.Select(DataGrid1.CurrentCell.RowNumber)
    End Sub
    ''' <summary>
    ''' When the photo window raises Sacabo, optBoton_3 is deselected so its state matches the
    ''' closed window, since optBoton_3_Click uses Selected to choose between showing and closing.
    ''' </summary>
    Private Sub fFotos_Sacabo() Handles fFotos.Sacabo
        Me.optBoton_3.Selected = False
    End Sub
    ''' <summary>
    ''' Each activation re-syncs the combo with ext_IDEAcuifero and ext_Nombre, so values changed
    ''' while the form was inactive show when it regains focus.
    ''' </summary>
    Private Sub frmTablaPresas_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        selecCombo(ext_IDEAcuifero, ext_Nombre)
    End Sub
    Private Sub frmTablaPresas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        '''' No hay fichero de opciones. Aunque puede predeterminar forma redimensionando.
    End Sub
    Private Sub frmTablaPresas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' bMeMeto stays False during setup so the Move and Resize events raised by the positioning
        ' below skip refrescaPintaPresa until the table has been assigned.
        bMeMeto = False
        ' Puts the form at the bottom-left of the primary screen, for example a screen height of
        ' 1080 and a form height of 300 gives Top = 780.
        Top = Screen.PrimaryScreen.Bounds.Height - Me.Height
        Left = 0

        Text = "Posibles presas"
        ' The default is 50000, and seven characters is enough for 1000000, the upper bound that
        ' LostFocus enforces.
        TextBox3.Text = "50000"
        TextBox3.MaxLength = 7

        TextBox3.BringToFront()
        CtlPanelRelleno2.Visible = False
        CtlPanelRelleno3.Visible = False
        CtlPanelRelleno4.Visible = False
        CtlPanelRelleno5.Visible = False
        ' Panel 3 is pinned to the left edge at the height of lblDatos_0 so it covers the data
        ' area when shown.
        CtlPanelRelleno3.Left = 0
        CtlPanelRelleno3.Top = lblDatos_0.Top
        CtlBotonBouncingHover1.Tag = "+"
        CtlBotonBouncingHover2.Tag = "-"

        ' aPresas gets indices 0 and 1, and only index 1 is set here.
        ReDim aPresas(1)
        aPresas(1) = 10

        ' The text boxes and buttons fill slots 1 to 4, so slot 0 is left empty and code that
        ' reads these arrays uses 1-based indices.
        aTxtEle(1) = txtEle_1
        aTxtEle(2) = txtEle_2
        aTxtEle(3) = txtEle_3
        aTxtEle(4) = txtEle_4
        aBtnEle(1) = btnEle_1
        aBtnEle(2) = btnEle_2
        aBtnEle(3) = btnEle_3
        aBtnEle(4) = btnEle_4

        ' Index 0 is the first entry in the table list in the header comment, set before
        ' iniciaCadenas and asignaTabla run.
        nTabla = 0
        Call iniciaCadenas() ' si es el primer usuario, las crea.

        ' ELI_MANU = 0 is the default filter, the same condition chapuzaRecalculaLas30 uses in its
        ' query.
        sWhere = "ELI_MANU = 0"
        Call asignaTabla(True)

        ' From here on, Move and Resize events repaint the dam.
        bMeMeto = True

        bTiToma = True
        bMapExt = False
        bCombo = True
        ' The Fichas and Fotos paths in optBoton_2_Click and optBoton_3_Click are appended
        ' straight after sDirDocumB, so this folder must end in a path separator.
        sDirDocumB = funPresas.dirTrabajoPresas
        CtlBotonBouncingHover1.Image = CtlBotonBouncingHover1.Imagen3

    End Sub
    ''' <summary>
    ''' Move and Resize share the same guard, so neither repaints before Load has finished.
    ''' </summary>
    Private Sub frmTablaPresas_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        If Not bMeMeto Then Exit Sub
        refrescaPintaPresa()
    End Sub
    Private Sub frmTablaPresas_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Not bMeMeto Then Exit Sub
        refrescaPintaPresa()
    End Sub
    Private Sub lblDatos_0_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDatos_0.DoubleClick
        GroupBox4.Visible = True
        '''' GroupBox4 Se ha hecho visible pq di sacasena en el control y EN NINGIN SITIO MAS de sus propiedades
        '''' (Al hacerse visible no se ha centrado solo). No tiene ningun evento que lo cambie en el resize.
    End Sub
    Private Sub lblTitulo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitulo.Click
        '''' Es (g. maximizacion del formulario.
    End Sub
    Private Sub lblTitulo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo.MouseDown
        ' A left-button press starts a drag and records where the cursor grabbed the label, so the
        ' panel keeps that point under the cursor while moving.
        If e.Button = MouseButtons.Left Then
            bMuevePanta = True
            '''' Me quedo "enganchado" del trozo del formulario donde hago click primero-
            nRatonX = e.X
            nRatonY = e.Y
        End If
    End Sub
    Private Sub lblTitulo_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo.MouseMove
        If bMuevePanta = True Then
            ' The new position is the panel's left edge minus the grab offset plus the cursor
            ' position. For example Left 100, grabbed at 20 and cursor now at 35 gives 115, a
            ' 15-pixel shift, and fMax stops it at 0 so the panel cannot go past the top or left
            ' edge.
            nFormuX = fMax(0, CtlPanelRelleno4.Left - nRatonX + e.X)
            nFormuY = fMax(0, CtlPanelRelleno4.Top - nRatonY + e.Y)
            CtlPanelRelleno4.Location = New Point(nFormuX, nFormuY)
        End If
    End Sub
    Private Sub lblTitulo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitulo.MouseUp
        ' Releasing any button ends the drag, so later MouseMove events no longer move the panel.
        bMuevePanta = False
    End Sub
    Private Sub optBoton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optBoton_0.Click, optBoton_1.Click
        '''' Selecciono boton
        Dim oBoton As braraZo.ctlBotonBouncingHover

        Dim nIndi As Integer
        Dim nIndiX As Integer

        oBoton = sender

        ' A nameless or deselected button does nothing, so only a click that leaves the button
        ' selected raises the event.
        If oBoton.Name = "" Or Not oBoton.Selected Then Exit Sub

        nIndi = getIndex(oBoton.Name)
        ' Index 0 is passed as 0 and any other index n as 10 + n, for example a name index of 1
        ' raises BotonPulsado(11).
        nIndiX = IIf(nIndi > 0, 10 + nIndi, 0)
        RaiseEvent BotonPulsado(nIndiX)

    End Sub
    Private Sub optBoton_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optBoton_2.Click
        Dim sArc As String
        Dim sID As String

        ' The ID comes from row numLin of wTablaPresas, so the sheet opened is for the row
        ' currently tracked by numLin.
        sID = wTablaPresas.Rows(numLin).Item("ID")
        sArc = sDirDocumB & "Fichas\" & sID & ".pdf"
        Try
            ' Process.Start opens the PDF with its associated program, and a missing file or
            ' viewer ends in the message below instead of an exception.
            Process.Start(sArc)
        Catch ex As Exception
            MsgBox("No se puede abrir el archivo " & sArc, MsgBoxStyle.Exclamation)
        End Try


    End Sub
    Private Sub optBoton_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optBoton_3.Click
        '''' Abre la cada real de infor. de la presa
        Dim oArc As clsArchivo
        Dim sDir As String
        Dim sID As String

        ' The button works as a toggle: selected shows the photo window for the current dam, and
        ' deselected closes and disposes it.
        If optBoton_3.Selected Then
            ' A new instance is needed after a previous close, because the Else branch disposes
            ' the window. Making it an owned form keeps it above this form and closes it together
            ' with this form.
            If fFotos Is Nothing OrElse fFotos.IsDisposed Then
                fFotos = frmFotos.Instance
                Me.AddOwnedForm(fFotos)
            End If

            sID = wTablaPresas.Rows(numLin).Item("ID")
            ' Each dam's photo list is read from a Fotos.txt in its own "Presa <ID>" folder under
            ' Fotos.
            sDir = sDirDocumB & "Fotos\Presa " & sID & "\Fotos.txt"
            oArc = New clsArchivo(sDir, "", "", "")
            fFotos.DirFotos = oArc
            fFotos.Show()
        Else
            fFotos.Close()
            fFotos.Dispose()
        End If

    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter applies the typed value at once through cambiaLinea on the current line,
                ' without waiting for focus to leave.
                Call cambiaLinea(numLin, False, True)
        End Select
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' limitaTeclas with Solo_numeros filters keystrokes to digits, and its result replaces e
        ' so a rejected key is handled accordingly.
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
    End Sub
    Private Sub TextBox3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.LostFocus
        ' Clamps the value to the range 1000 to 1000000. Empty or non-numeric text gives Val = 0
        ' and so becomes 1000.
        If Val(TextBox3.Text) < 1000 Then TextBox3.Text = "1000"
        If Val(TextBox3.Text) > 1000000 Then TextBox3.Text = "1000000"
    End Sub
    Private Sub TextBox5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.LostFocus
    End Sub
    ''' <summary>
    ''' Recomputes every ELI_MANU = 0 dam at its stored point and height, writes its reservoir and
    ''' catchment polygons as Presa_3_&lt;ID&gt; and Cuenca_3_&lt;ID&gt; shapefiles, and copies
    ''' geometry, hydrology and cost results into the row. All rows are saved with one Update at the
    ''' end.
    ''' </summary>
    Private Sub chapuzaRecalculaLas30()

        '-----------

        Dim dataCommand As OleDb.OleDbDataAdapter
        Dim tabla As DataTable
        Dim unaFila As DataRow

        Dim vAlto() As Integer
        Dim nAlto As Integer
        Dim nCuenca As Integer
        Dim oPunto As PointF
        Dim lista As ArrayList

        Dim unaPresa As vPresa
        Dim sArchi As String
        Dim x1 As Integer, y1 As Integer

        Dim objetShape As clsShapePoligono
        Dim objetCapa As clsCapa

        oPunto = Nothing

        '''' 1.- Conecto a la base de datos.
        Dim sCadenaConexionOLEDB As String
        sCadenaConexionOLEDB = ""
        sCadenaConexionOLEDB &= "Provider=Microsoft.Jet.OLEDB.4.0;"
        ' The Jet 4.0 provider opens the database file named by oArchiPresas.
        sCadenaConexionOLEDB &= "Data Source=" & oArchiPresas.NombreCompleto & ";"

        Dim sSelect As String
        sSelect = "SELECT * FROM PRESAS_ORD_2007_09_28 WHERE ELI_MANU = 0 ORDER BY ID;"
        dataCommand = New System.Data.OleDb.OleDbDataAdapter(sSelect, sCadenaConexionOLEDB)

        Dim cb As System.Data.OleDb.OleDbCommandBuilder
        ' The command builder derives UPDATE and INSERT from the SELECT, which needs a primary key
        ' or unique column in the table to build the update.
        cb = New System.Data.OleDb.OleDbCommandBuilder(dataCommand)
        dataCommand.UpdateCommand = cb.GetUpdateCommand

        dataCommand.InsertCommand = cb.GetInsertCommand
        tabla = New DataTable
        ' Fill loads the whole result set into memory, and row edits stay local until Update
        ' below.
        dataCommand.Fill(tabla)

        For Each unaFila In tabla.Rows
            nCuenca = Val(unaFila("CUENCA"))
            nAlto = unaFila("ALTO")
            oPunto.X = unaFila("X_PUNTO")
            oPunto.Y = unaFila("Y_PUNTO")
            x1 = CInt(unaFila("XMIN"))
            y1 = CInt(unaFila("YMIN"))

            ' A one-element height array makes calculaPresas evaluate a single height, so element
            ' 0 of the returned list is the result for this dam.
            ReDim vAlto(0)
            vAlto(0) = nAlto
            lista = calculaPresas(nCuenca, oPunto.X, oPunto.Y, vAlto, True)
            ' When calculaPresas returns Nothing, the row is skipped and left unedited, so Update
            ' does not touch it.
            If lista Is Nothing Then
                Stop
                GoTo SIGUIENTE
            End If
            unaPresa = lista(0)

            '<EhFuncionada>2007_10_17 18:40</EhFuncionada>
            Dim objetCampos As New ArrayList
            Dim objetRegistro As ArrayList
            Dim objetridades As ArrayList
            Dim nIdPresa As Integer
            Dim nTipo As Integer = 0

            nIdPresa = unaFila("ID")
            objetRegistro = New ArrayList
            objetridades = New ArrayList
            ' Each shapefile gets one field, ID, and one attribute record holding 1.
            Dim valor30(0) As Object
            valor30(0) = 1

            objetridades.Add(valor30)
            objetCampos.Add(New clsCampo("ID", "System.Int32", 11, 0, "", False, False, ""))
            objetShape = creaPoligono(nIdPresa, unaPresa.embalse)
            ' A layer is written only when the polygon has content, so empty geometries produce no
            ' file.
            If objetShape.Count > 0 Then
                objetRegistro.Clear()
                objetRegistro.Add(objetShape)
                objetCapa = BrimeTec.funShapes.creaCapaShape(BrimeTec.funCapas.TipoFormas.Poligonos, "Presa " & nIdPresa, objetCampos, objetRegistro, objetridades)
                ' For example ID 42 gives Presa_3_42.shp in the dam working folder, and an
                ' existing file of that name is overwritten.
                sArchi = dirTrabajoPresas & "Presa_3_" & (nIdPresa) & ".shp"

                objetCapa.ficheroCapaEscribe(New clsArchivo(sArchi, "", "", ""))
            End If
            objetShape = unaPresa.cuenca
            ' The catchment layer reuses the same field and attribute lists, and objetRegistro is
            ' cleared first so the layer holds only this polygon.
            If objetShape.Count > 0 Then
                objetRegistro.Clear()
                objetRegistro.Add(objetShape)
                objetCapa = BrimeTec.funShapes.creaCapaShape(BrimeTec.funCapas.TipoFormas.Poligonos, "Cuenca vertiente " & nIdPresa, objetCampos, objetRegistro, objetridades)
                sArchi = dirTrabajoPresas & "Cuenca_3_" & (nIdPresa) & ".shp"
                objetCapa.ficheroCapaEscribe(New clsArchivo(sArchi, "", "", ""))
            End If
            '</EhFuncionada>

            Dim nRegul As Byte
            ' Regulation as a percent of inflow, for example 300000 regulated of 400000 gives 75.
            ' Assigning to a Byte rounds the result and limits it to 0 through 255.
            nRegul = unaPresa.nRegulacion * 100 / unaPresa.nAporta
            '</NO CAMBIADA; NO HAY CAMBIO DE ESTRUCTURA; Ni aprovecho el cálculo del tipo de presa.>

            unaFila.BeginEdit()
            unaFila("X_PUNTO") = unaPresa.puntoCent.X
            unaFila("Y_PUNTO") = unaPresa.puntoCent.Y
            unaFila("X_DCHA") = unaPresa.puntoDcha.X
            unaFila("Y_DCHA") = unaPresa.puntoDcha.Y
            unaFila("X_IZDA") = unaPresa.puntoIzda.X
            unaFila("Y_IZDA") = unaPresa.puntoIzda.Y

            unaFila("ALTO") = unaPresa.nAlto
            unaFila("ANCHO") = unaPresa.nAncho
            unaFila("ALT_MEDIA") = unaPresa.nAltuMed
            unaFila("SUP_EMBAL") = unaPresa.nSuperficie
            unaFila("VOL_EMBAL") = unaPresa.nVolumen
            unaFila("VERTIENTE") = unaPresa.nCuenca
            unaFila("APORTACION") = unaPresa.nAporta

            unaFila("V_REGULADO") = unaPresa.nRegulacion
            ' Overflow is the inflow that is not regulated, for example 400000 - 300000 = 100000.
            unaFila("V_REBOSADO") = unaPresa.nAporta - unaPresa.nRegulacion

            unaFila("REGULACION") = nRegul
            unaFila("DIAS_AGUA") = unaPresa.nConAgua
            unaFila("PRECIPITAC") = unaPresa.nPrecipita
            unaFila("C_ESCORREN") = unaPresa.nCoefEscor
            unaFila("NO_PERME") = unaPresa.nPerme
            unaFila("UTILIZA") = unaPresa.nUsosSi
            '</EhFuncionada>
            unaFila("ANUALIDAD") = unaPresa.nAnualidad
            unaFila("COSTE2") = unaPresa.nCosteAgua

            unaFila.EndEdit()
SIGUIENTE:

        Next

        ' Update sends only the modified rows through the generated UPDATE, and AcceptChanges then
        ' marks them as unchanged.
        dataCommand.Update(tabla)
        tabla.AcceptChanges()


    End Sub
    ''' <summary>
    ''' Same per-dam recomputation on PRESAS_ORD, also including ELI_MANU 5 and 6. It updates only
    ''' the inflow, regulation, rainfall, runoff and cost fields, writes no shapefiles, and logs one
    ''' line per dam to a text file.
    ''' </summary>
    Private Sub chapuzaCostes()


        '-----------

        Dim dataCommand As OleDb.OleDbDataAdapter
        Dim tabla As DataTable
        Dim unaFila As DataRow

        Dim vAlto() As Integer
        Dim nAlto As Integer
        Dim nCuenca As Integer
        Dim oPunto As PointF
        Dim lista As ArrayList

        Dim unaPresa As vPresa
        Dim x1 As Integer, y1 As Integer
        Dim nRegul As Byte
        Dim sRestriccion As String
        Dim sXYCuenca As String

        Dim c1 As clsCambioBase
        Dim writer As System.IO.StreamWriter
        Dim sLinea As String

        c1 = New clsCambioBase
        oPunto = Nothing

        ' The writer is opened before the Try so the Finally can always close it, even if the loop
        ' throws. False overwrites any earlier log, and Update runs only after the file is closed.
        writer = New System.IO.StreamWriter("D:\Coste132.txt", False, System.Text.Encoding.Default)
        Try

            '''' 1.- Conecto a la base de datos.
            Dim sCadenaConexionOLEDB As String
            sCadenaConexionOLEDB = ""
            sCadenaConexionOLEDB &= "Provider=Microsoft.Jet.OLEDB.4.0;"
            sCadenaConexionOLEDB &= "Data Source=" & oArchiPresas.NombreCompleto & ";"

            Dim sSelect As String
            sSelect = "SELECT * FROM PRESAS_ORD WHERE ELI_MANU = 0 OR ELI_MANU = 5 OR ELI_MANU = 6 ORDER BY ID;"
            dataCommand = New System.Data.OleDb.OleDbDataAdapter(sSelect, sCadenaConexionOLEDB)

            Dim cb As System.Data.OleDb.OleDbCommandBuilder
            cb = New System.Data.OleDb.OleDbCommandBuilder(dataCommand)
            dataCommand.UpdateCommand = cb.GetUpdateCommand

            dataCommand.InsertCommand = cb.GetInsertCommand
            tabla = New DataTable
            dataCommand.Fill(tabla)


            writer.WriteLine("Fecha y Hora       ID Anualidad  Aportación  Coste_1        Regulado    Coste_2       Regulación")
            For Each unaFila In tabla.Rows
                nCuenca = Val(unaFila("CUENCA"))
                nAlto = unaFila("ALTO")
                oPunto.X = unaFila("X_PUNTO")
                oPunto.Y = unaFila("Y_PUNTO")
                x1 = CInt(unaFila("XMIN"))
                y1 = CInt(unaFila("YMIN"))

                ReDim vAlto(0)
                vAlto(0) = nAlto
                lista = calculaPresas(nCuenca, oPunto.X, oPunto.Y, vAlto, True)
                If lista Is Nothing Then
                    Stop
                    GoTo SIGUIENTE
                End If
                unaPresa = lista(0)

                ' X_Y_CUEN is overwritten with an empty string for every processed row.
                sXYCuenca = ""

                sRestriccion = restriccionesPresa(unaPresa.nRestric)

                nRegul = unaPresa.nRegulacion * 100 / unaPresa.nAporta
                '</NO CAMBIADA; NO HAY CAMBIO DE ESTRUCTURA; Ni aprovecho el cálculo del tipo de presa.>

                unaFila.BeginEdit()
                unaFila("APORTACION") = unaPresa.nAporta

                unaFila("V_REGULADO") = unaPresa.nRegulacion
                unaFila("V_REBOSADO") = unaPresa.nAporta - unaPresa.nRegulacion

                unaFila("REGULACION") = nRegul
                unaFila("DIAS_AGUA") = unaPresa.nConAgua
                unaFila("PRECIPITAC") = unaPresa.nPrecipita
                unaFila("C_ESCORREN") = unaPresa.nCoefEscor
                unaFila("COSTE") = unaPresa.nCosteAgua
                unaFila("X_Y_CUEN") = sXYCuenca

                unaFila.EndEdit()


                ' Each log line holds: time, ID, total cost (unit cost times inflow), inflow, unit
                ' cost, regulated volume, unit cost divided by the regulation percent times 100,
                ' and the percent. For example 0.2 €/m3 and 400000 m3 give 80000 €, and with 75%
                ' the scaled cost is 0.2 / 75 * 100 ≈ 0.27.
                sLinea = Format(Now, "dd/MM/yyyy HH:mm") & " - " & CStr(unaFila("ID")) & " " & (unaPresa.nCosteAgua * unaPresa.nAporta) & " € " & unaPresa.nAporta & " m3 " & unaPresa.nCosteAgua & " €/m3 " & unaPresa.nRegulacion & " m3 " & (unaPresa.nCosteAgua / nRegul * 100) & " €/m3    " & nRegul & "%"
                writer.WriteLine(sLinea)
SIGUIENTE:
            Next

        Finally
            writer.Close()
        End Try

        dataCommand.Update(tabla)
        tabla.AcceptChanges()

    End Sub
    ''' <summary>
    ''' Recomputes the dams of PRESAS_COSTE2 with the same ELI_MANU filter, calling calculaPresas
    ''' with False where the other routines pass True. It writes shapefiles named Presa_&lt;ID&gt;
    ''' and Cuenca_&lt;ID&gt;, and saves geometry, permeability, use, annuity and COSTE2 but not the
    ''' inflow or regulation fields.
    ''' </summary>
    Private Sub chapuzaCostes2()


        '-----------

        Dim dataCommand As OleDb.OleDbDataAdapter
        Dim tabla As DataTable
        Dim unaFila As DataRow

        Dim vAlto() As Integer
        Dim nAlto As Integer
        Dim nCuenca As Integer
        Dim oPunto As PointF
        Dim lista As ArrayList

        Dim unaPresa As vPresa
        Dim sArchi As String
        Dim x1 As Integer, y1 As Integer

        Dim objetShape As clsShapePoligono
        Dim objetCapa As clsCapa

        Dim sCadenaConexionOLEDB As String

        Dim c1 As clsCambioBase


        c1 = New clsCambioBase

        oPunto = Nothing

        '''' 1.- Conecto a la base de datos.
        sCadenaConexionOLEDB = ""
        sCadenaConexionOLEDB &= "Provider=Microsoft.Jet.OLEDB.4.0;"
        sCadenaConexionOLEDB &= "Data Source=" & oArchiPresas.NombreCompleto & ";"

        Dim sSelect As String
        sSelect = "SELECT * FROM PRESAS_COSTE2 WHERE ELI_MANU = 0 OR ELI_MANU = 5 OR ELI_MANU = 6 ORDER BY ID;"
        dataCommand = New System.Data.OleDb.OleDbDataAdapter(sSelect, sCadenaConexionOLEDB)

        Dim cb As System.Data.OleDb.OleDbCommandBuilder
        cb = New System.Data.OleDb.OleDbCommandBuilder(dataCommand)
        dataCommand.UpdateCommand = cb.GetUpdateCommand

        dataCommand.InsertCommand = cb.GetInsertCommand
        tabla = New DataTable
        dataCommand.Fill(tabla)


        For Each unaFila In tabla.Rows
            nCuenca = Val(unaFila("CUENCA"))
            nAlto = unaFila("ALTO")
            oPunto.X = unaFila("X_PUNTO")
            oPunto.Y = unaFila("Y_PUNTO")
            x1 = CInt(unaFila("XMIN"))
            y1 = CInt(unaFila("YMIN"))

            ReDim vAlto(0)
            vAlto(0) = nAlto
            lista = calculaPresas(nCuenca, oPunto.X, oPunto.Y, vAlto, False)
            If lista Is Nothing Then
                Stop
                GoTo SIGUIENTE
            End If
            unaPresa = lista(0)

            '<EhFuncionada>2007_10_17 18:40</EhFuncionada>
            Dim objetCampos As New ArrayList
            Dim objetRegistro As ArrayList
            Dim objetridades As ArrayList
            Dim nIdPresa As Integer
            Dim nTipo As Integer = 0

            nIdPresa = unaFila("ID")
            objetRegistro = New ArrayList
            objetridades = New ArrayList
            Dim valor30(0) As Object
            valor30(0) = 1

            objetridades.Add(valor30)
            objetCampos.Add(New clsCampo("ID", "System.Int32", 11, 0, "", False, False, ""))
            objetShape = creaPoligono(nIdPresa, unaPresa.embalse)
            If objetShape.Count > 0 Then
                objetRegistro.Clear()
                objetRegistro.Add(objetShape)
                objetCapa = BrimeTec.funShapes.creaCapaShape(BrimeTec.funCapas.TipoFormas.Poligonos, "Presa " & nIdPresa, objetCampos, objetRegistro, objetridades)
                sArchi = dirTrabajoPresas & "Presa_" & (nIdPresa) & ".shp"

                objetCapa.ficheroCapaEscribe(New clsArchivo(sArchi, "", "", ""))
            End If
            objetShape = unaPresa.cuenca
            If objetShape.Count > 0 Then
                objetRegistro.Clear()
                objetRegistro.Add(objetShape)
                objetCapa = BrimeTec.funShapes.creaCapaShape(BrimeTec.funCapas.TipoFormas.Poligonos, "Cuenca vertiente " & nIdPresa, objetCampos, objetRegistro, objetridades)
                sArchi = dirTrabajoPresas & "Cuenca_" & (nIdPresa) & ".shp"
                objetCapa.ficheroCapaEscribe(New clsArchivo(sArchi, "", "", ""))
            End If
            '</EhFuncionada>


            unaFila.BeginEdit()
            unaFila("X_PUNTO") = unaPresa.puntoCent.X
            unaFila("Y_PUNTO") = unaPresa.puntoCent.Y
            unaFila("X_DCHA") = unaPresa.puntoDcha.X
            unaFila("Y_DCHA") = unaPresa.puntoDcha.Y
            unaFila("X_IZDA") = unaPresa.puntoIzda.X
            unaFila("Y_IZDA") = unaPresa.puntoIzda.Y

            unaFila("ALTO") = unaPresa.nAlto
            unaFila("ANCHO") = unaPresa.nAncho
            unaFila("ALT_MEDIA") = unaPresa.nAltuMed
            unaFila("SUP_EMBAL") = unaPresa.nSuperficie
            unaFila("VOL_EMBAL") = unaPresa.nVolumen
            unaFila("VERTIENTE") = unaPresa.nCuenca

            unaFila("NO_PERME") = unaPresa.nPerme
            unaFila("UTILIZA") = unaPresa.nUsosSi

            unaFila("ANUALIDAD") = unaPresa.nAnualidad
            unaFila("COSTE2") = unaPresa.nCosteAgua
            unaFila.EndEdit()

SIGUIENTE:

        Next

        dataCommand.Update(tabla)
        tabla.AcceptChanges()

    End Sub

    ''' <summary>
    ''' Exports every polygon in wTablaPresas to a text file. Each part is written as an ID line,
    ''' then one tab-separated X Y line per vertex, then END, and a final END follows all rows.
    ''' </summary>
    Private Sub Chapucilla()
        Dim unaFila As DataRow
        Dim Oo As clsShapePoligono
        Dim nX As Single, nY As Single

        Dim unPunto As PointF
        Dim sId As String, sArchi As String
        Dim Part As clsShapePart
        Dim writer As System.IO.StreamWriter

        writer = New System.IO.StreamWriter("D:\PresaMan.lll")

        '''' Repinto la presa si la hubiera

        If wTablaPresas IsNot Nothing Then
            ' With an empty table the file is closed and left empty. When wTablaPresas is Nothing,
            ' the file is also closed with nothing written.
            If wTablaPresas.Rows.Count <= 0 Then
                '''' No hay ninguna presa seleccionada en la tabla.
                writer.Close()
                Exit Sub
            End If

            For Each unaFila In wTablaPresas.Rows

                sId = unaFila("ID")
                nX = unaFila("XMIN")
                nY = unaFila("YMIN")
                sArchi = unaFila("X_Y")
                ' sacaPoligono builds the polygon from the X_Y text, using XMIN and YMIN as origin
                ' and "&" and "#" as separators.
                Oo = sacaPoligono(sArchi, nX, nY, "&", "#", True)

                For Each Part In Oo.Enumera
                    writer.WriteLine(sId)
                    For Each unPunto In Part.Enumera
                        writer.WriteLine(unPunto.X & vbTab & unPunto.Y)
                    Next
                    writer.WriteLine("END")
                Next

            Next
            writer.WriteLine("END")
        End If
        writer.Close()
    End Sub
    ''' <summary>
    ''' Walks W_CUE, builds a code for each basin, and passes the basin's corner coordinates and
    ''' polygon text to calcuCuencaAporta.
    ''' </summary>
    Private Sub ChapuAportacionesCuencas()
        Dim unaFila As DataRow
        Dim nIdC As Integer = 0
        Dim nCC As Integer
        Dim nCh As Integer
        Dim sCodes As String
        Dim x1 As Integer, y1 As Integer
        Dim x3 As Integer, y3 As Integer
        Dim sXY As String

        '''' Extrae las coordenadas de los poligonos desde la BD



        For Each unaFila In W_CUE.Rows
            nCh = unaFila("C_CH")
            nCC = unaFila("COLOR")
            ' The code joins the two values as C_CH × 1000 + COLOR, for example 3 and 12 give
            ' "3012". It stays unambiguous only while COLOR is below 1000.
            sCodes = nCh * 1000 + nCC
            x1 = unaFila("X1_UTM")
            y1 = unaFila("Y1_UTM")
            x3 = unaFila("X3_UTM")
            y3 = unaFila("Y3_UTM")
            sXY = unaFila("X_Y")
            nIdC += 1
            ' The counter is incremented before the test, so the first 58 rows are skipped and
            ' calcuCuencaAporta runs from the 59th row on.
            If nIdC > 58 Then
                Call calcuCuencaAporta(sCodes, x1, y1, x3, y3, sXY)
            End If

        Next


    End Sub

End Class

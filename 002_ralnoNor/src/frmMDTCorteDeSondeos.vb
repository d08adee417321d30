' Builds borehole-style records from a geological cross-section drawn as line features in a
' shapefile, and writes them to a new Access database. The profile (miPerfil) ties paper
' coordinates on the drawing to real X/Y and elevation. Button2 samples vertical lines along the
' section at the chosen step and intersects them with every polyline. Each station with hits gets
' a ground elevation from the DEM grid (aMDT), which is passed in or read for the current map view
' by Button1. DaButi re-validates after every input change and gates generation, and a successful
' generation is what enables the OK button.
Imports VB = Microsoft.VisualBasic
Imports funGene
Imports funGene.funGene
Imports funGene.funMisce
Imports funGene.funMates
Imports funGene.funTopo
Imports funGene.funADO
Imports funGene.funExtensiones
Imports funGene.funOffice
Imports funGene.funovcsADO
Imports funGene.funAPIWindows
Imports funGene.funValidaTeclas
Imports funGene.funDeclara

Imports brimeTec
Imports brimeTec.funSHAPE
Imports brimeTec.funCapas
Imports brimeTec.funVar
Imports brimeTec.funMDT
Imports brimeTec.funTopoPlus
Imports brimeTec.funVistas
Imports brimeTec.funMallas
Imports System.Windows.Forms


Partial Public Class frmMDTCorteDeSondeos

    ''' <summary>
    ''' Output database chosen through cmdBuscar_0, read from the working profile so callers can
    ''' find the generated file after OK.
    ''' </summary>
    Public ReadOnly Property ArchivoSalida() As clsArchivo
        Get
            Return miPerfil.ArchiMDB
        End Get
    End Property
    ''' <summary>
    ''' Exposes the working profile, which after construction may be the result of clonaClase on the
    ''' caller's profile rather than that object itself.
    ''' </summary>
    Public ReadOnly Property Perfil() As clsPerfil
        Get
            Return miPerfil
        End Get
    End Property
    ''' <summary>
    ''' Shared form reused by Instance until it is disposed, so settings survive between openings
    ''' because Cancel and OK only hide it.
    ''' </summary>
    Private Shared ChildInstance As frmMDTCorteDeSondeos = Nothing

    Private _miVista As clsVista
    Private eseMDT As String
    ''' <summary>
    ''' DEM grid used for both validation bounds and ground elevations; Nothing until supplied to
    ''' the constructor or read by Button1.
    ''' </summary>
    Private aMDT As clsMallaSingle = Nothing
    Private miRect As clsGeoRectangulo
    ''' <summary>
    ''' X spacing of the DEM grid, which sets the range and increment of the step control; 0 means
    ''' no DEM has been read yet.
    ''' </summary>
    Private _paso As Integer = 0
    ''' <summary>
    ''' Only changes the form height on Load.
    ''' </summary>
    Private bConRespuesta As Boolean
    Private miPerfil As clsPerfil = New clsPerfil

    Public Sub New(oVista As clsVista, elMDT As clsMallaSingle, elPerfil As clsPerfil, HayRespuesta As Boolean)
        MyBase.New()
        _miVista = oVista
        ' DEM source name used by Button1, falling back to sMDE25 when sMDTInfo is empty.
        eseMDT = IIf(sMDTInfo = "", sMDE25, sMDTInfo)
        If Not elMDT Is Nothing Then
            aMDT = elMDT
            _paso = elMDT.PasoMallaX
        Else
            aMDT = Nothing
            _paso = 0
        End If
        If Not elPerfil Is Nothing Then
            miPerfil = elPerfil.clonaClase
        Else
            ' Without a profile, the default profile takes the DEM spacing as its step, or 0 when
            ' there is no DEM.
            miPerfil.PasoSondeo = _paso
        End If
        bConRespuesta = HayRespuesta
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Creates the form with no DEM and no profile, so iniFormu leaves Button1 enabled and the user
    ''' must read the DEM from the view before generating.
    ''' </summary>
    Public Shared Function Instance(oVista As clsVista) As frmMDTCorteDeSondeos
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmMDTCorteDeSondeos(oVista, Nothing, Nothing, False)
        End If
        ChildInstance.BringToFront()

        Return ChildInstance
    End Function

    ''' <summary>
    ''' Returns whether generation may run and mirrors that in Button2; Button2_Click calls it again
    ''' before working. First it checks the view, extent, DEM, step and both path boxes, and only
    ''' then the profile's calibration values.
    ''' </summary>
    Function DaButi() As Boolean
        Dim bSalida As Boolean = True
        If _miVista.Count <= 0 OrElse miRect Is Nothing OrElse aMDT Is Nothing OrElse _paso <= 0 OrElse txtBuscar_0.Text.Trim = "" OrElse txtBuscar_1.Text.Trim = "" Then
            bSalida = False
        Else
            bSalida = True
        End If
        If bSalida Then
            Try
                Dim papelDesde, papelHasta, papelArriba, cotaArriba, papelAbajo, cotaAbajo As Single
                Dim xDesde, yDesde, xHasta, yHasta As Double
                papelDesde = miPerfil.PapelDesde : xDesde = miPerfil.XDesde : yDesde = miPerfil.YDesde
                papelHasta = miPerfil.PapelHasta : xHasta = miPerfil.XHasta : yHasta = miPerfil.YHasta
                papelArriba = miPerfil.PapelArriba : cotaArriba = miPerfil.CotaArriba
                papelAbajo = miPerfil.PapelAbajo : cotaAbajo = miPerfil.CotaAbajo
                ' The step control's value reaches the profile only here, so every validation also
                ' syncs PasoSondeo before Button2 reads it.
                miPerfil.PasoSondeo = CInt(NumericUpDown_1.Value)
                ' X must lie in 100000..900000 and Y in 1000000..9000000, and both ends inside the
                ' loaded DEM. Paper end must exceed paper start, and the top must exceed the bottom
                ' in both paper and elevation.
                If bSalida AndAlso InterCerrado(100000, xDesde, 900000) AndAlso InterCerrado(1000000, yDesde, 9000000) AndAlso InterCerrado(100000, xHasta, 900000) AndAlso InterCerrado(1000000, yHasta, 9000000) _
                   AndAlso papelHasta > papelDesde AndAlso papelArriba > papelAbajo AndAlso cotaArriba > cotaAbajo _
                   AndAlso InterCerrado(aMDT.xMin, xDesde, aMDT.xMax) AndAlso InterCerrado(aMDT.yMin, yDesde, aMDT.yMax) _
                   AndAlso InterCerrado(aMDT.xMin, xHasta, aMDT.xMax) AndAlso InterCerrado(aMDT.yMin, yHasta, aMDT.yMax) Then
                    bSalida = True
                Else
                    bSalida = False
                End If
            Catch ex As Exception
                bSalida = False
            End Try
        End If
        Button2.Enabled = bSalida
        Return bSalida
    End Function

    ''' <summary>
    ''' Fills the controls from the profile. A DEM given up front fixes the extent and disables
    ''' Button1. An existing shapefile locks the shapefile picker, and the database path is shown
    ''' only when that file already exists.
    ''' </summary>
    Private Sub iniFormu()
        If Not aMDT Is Nothing Then
            miRect = New clsGeoRectangulo(aMDT.xMin, aMDT.yMin, aMDT.xMax, aMDT.yMax)
            Label5.Text = "Min: " & Format(miRect.xMin, "###,###") & " - " & Format(miRect.yMin, "#,###,###") & Space(5) & "Max: " & Format(miRect.xMax, "###,###") & " - " & Format(miRect.yMax, "#,###,###")
            Button1.Enabled = False
        End If
        If Not miPerfil.ArchiSHP Is Nothing Then
            If buscaDir(miPerfil.ArchiSHP.NombreCompleto, FileAttribute.Normal) <> "" Then
                cmdBuscar_1.Enabled = False
                txtBuscar_1.Text = miPerfil.ArchiSHP.NombreCompleto
            End If
        End If
        txtDatos_10.Text = miPerfil.PapelDesde.ToString : txtDatos_11.Text = miPerfil.XDesde.ToString : txtDatos_12.Text = miPerfil.YDesde.ToString
        txtDatos_20.Text = miPerfil.PapelHasta.ToString : txtDatos_21.Text = miPerfil.XHasta.ToString : txtDatos_22.Text = miPerfil.YHasta.ToString
        txtDatos_30.Text = miPerfil.PapelArriba.ToString : txtDatos_31.Text = miPerfil.CotaArriba.ToString
        txtDatos_40.Text = miPerfil.PapelAbajo.ToString : txtDatos_41.Text = miPerfil.CotaAbajo.ToString
        ' The step runs from one to ten grid spacings in whole spacings, e.g. _paso 25 gives
        ' 25..250 by 25. The profile's PasoSondeo must fall in that range, or the Value assignment
        ' below throws.
        NumericUpDown_1.Minimum = _paso : NumericUpDown_1.Maximum = _paso * 10 : NumericUpDown_1.Increment = _paso
        NumericUpDown_1.Value = miPerfil.PasoSondeo
        If Not miPerfil.ArchiMDB Is Nothing Then
            If buscaDir(miPerfil.ArchiMDB.NombreCompleto, FileAttribute.Normal) <> "" Then
                txtBuscar_0.Text = miPerfil.ArchiMDB.NombreCompleto
            End If
        End If
        ' OK stays off until Button2 has produced the database for the current inputs.
        BAceptar_1.Enabled = False
        DaButi()
    End Sub
    ''' <summary>
    ''' Hides rather than closes, keeping the shared instance and its profile alive.
    ''' </summary>
    Private Sub BAceptar_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAceptar_0.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' The caller reads Perfil and ArchivoSalida after this OK result.
    ''' </summary>
    Private Sub BAceptar_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAceptar_1.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Reads the DEM for the current map view extent. The step range is set only when no spacing is
    ''' known yet, so later reads keep the first spacing.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim puntero As Cursor = Cursor.Current
        If _miVista.Count > 0 Then
            miRect = _miVista.GetRecuadroMapa(TipoRecuadroVista.Actual)
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            Label5.Text = "Min: " & Format(miRect.xMin, "###,###") & " - " & Format(miRect.yMin, "#,###,###") & Space(5) & "Max: " & Format(miRect.xMax, "###,###") & " - " & Format(miRect.yMax, "#,###,###")

            aMDT = lecturaDatosBinaria(eseMDT, miRect, 0, 0)
            If _paso = 0 Then
                _paso = aMDT.PasoMallaX
                If _paso > 0 Then
                    NumericUpDown_1.Maximum = _paso * 10 : NumericUpDown_1.Minimum = _paso : NumericUpDown_1.Increment = _paso
                End If
            End If
            Windows.Forms.Cursor.Current = puntero
        End If
        DaButi()
    End Sub
    ''' <summary>
    ''' Loads the line shapefile, walks stations along the section, and collects one ground point
    ''' per station with hits plus one elevation per intersection. Both sets are then written to the
    ''' SONDEOS and DATOS tables. If the layer is not a line shapefile or cannot be opened, nothing
    ''' is written and OK stays disabled.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim sh As clsShapePolilinea
        Dim sp As punto3DconID
        Dim miCapa As clsCapa
        Dim miCapaShape As clsCapaShape
        Dim fila As DataRow = Nothing
        Dim laLinea As clsLinea
        Dim ll As clsShapePolilinea
        Dim laPoli As clsShapePolilinea
        Dim colPoliPerfil, coTempo As ArrayList
        Dim sondeos As New ArrayList
        Dim coSa As New ArrayList
        Dim lasPoli As ArrayList
        Dim cota, IDEaux, lito, numInterPasos, ideSondeo As Integer
        Dim dist, pasoX, dx, dy, pepe, xAct, yAct, cont As Double
        Dim papelDesde, papelHasta, papelArriba, cotaArriba, papelAbajo, cotaAbajo As Single
        Dim xDesde, yDesde, xHasta, yHasta As Double
        Dim ArchiMDB, shpPerfil As clsArchivo

        Dim puntero As Cursor = Cursor.Current
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        If DaButi() Then
            shpPerfil = miPerfil.ArchiSHP
            ArchiMDB = miPerfil.ArchiMDB
            miCapa = cargaCapaDesdeArchi(TipoCapa.tipoShape, shpPerfil)
            If Not miCapa Is Nothing Then
                If miCapa.Tipo_Capa = TipoCapa.tipoShape AndAlso miCapa.Tipo_Elemento = TipoFormas.Lineas Then
                    If CType(miCapa, clsCapaShape).FileOpen Then
                        miCapaShape = CType(miCapa, clsCapaShape)
                        lasPoli = New ArrayList
                        ' Feature indexes are IDE - 1, so layer IDEs are 1-based. Each clone is
                        ' tagged with the attribute table's ID field, or with the feature IDE when
                        ' there is no row or no ID field.
                        For Each ge As clsGeoRectangulo In miCapaShape.Enumera
                            sh = CType(miCapaShape.ItemShape(ge.IDE - 1), clsShapePolilinea)
                            fila = miCapaShape.devuelveFila(ge.IDE - 1, sh)
                            If fila Is Nothing Or miCapaShape.TablaCapa.campoID = "" Then
                                IDEaux = ge.IDE
                            Else
                                IDEaux = fila.Item(miCapaShape.TablaCapa.campoID)
                            End If
                            ll = CType(sh.clonaClase, clsShapePolilinea)
                            ll.IDE = IDEaux
                            lasPoli.Add(ll)
                            ll = Nothing
                        Next
                        ' The file is closed before the calculation, which works only on the
                        ' cloned polylines.
                        miCapaShape.FileClose()
                        If lasPoli.Count > 0 Then
                            papelDesde = miPerfil.PapelDesde : xDesde = miPerfil.XDesde : yDesde = miPerfil.YDesde
                            papelHasta = miPerfil.PapelHasta : xHasta = miPerfil.XHasta : yHasta = miPerfil.YHasta
                            papelArriba = miPerfil.PapelArriba : cotaArriba = miPerfil.CotaArriba
                            papelAbajo = miPerfil.PapelAbajo : cotaAbajo = miPerfil.CotaAbajo
                            ' dist is the ground length of the section, pasoX the paper units per
                            ' ground unit, and dx/dy the unit direction. E.g. ends
                            ' (400000,4500000) and (403000,4504000) give dist 5000; paper 0..250
                            ' gives pasoX 0.05; dx is 0.6 and dy is 0.8.
                            dist = distPuntoPunto(xDesde, yDesde, xHasta, yHasta)
                            pasoX = (papelHasta - papelDesde) / dist
                            dx = (xHasta - xDesde) / dist ' Incremento de "x" por unidad de distancia
                            dy = (yHasta - yDesde) / dist ' Incremento de "y" por unidad de distancia
                            numInterPasos = miPerfil.PasoSondeo
                            ideSondeo = 0
                            colPoliPerfil = New ArrayList
                            cont = 0
                            ' cont advances in ground units from 0 to dist inclusive, so dist 5000
                            ' with step 25 gives 201 stations at 0, 25, …, 5000. Each station
                            ' becomes a vertical paper line spanning the bottom-to-top
                            ' calibration.
                            Do While cont <= dist
                                pepe = papelDesde + cont * pasoX
                                laLinea = New clsLinea(pepe, papelAbajo, pepe, papelArriba)
                                colPoliPerfil = New ArrayList
                                For Each laPoli In lasPoli
                                    ' Every hit is tagged with the polyline's ID, which later
                                    ' becomes the LITO value.
                                    coTempo = intersectLinePoli(laLinea, laPoli, True)
                                    For Each p As clsPunto In coTempo
                                        p.IDE = laPoli.IDE
                                        colPoliPerfil.Add(p)
                                    Next
                                Next
                                ' Stations without hits are skipped and use no number, so station
                                ' IDs run 1, 2, 3… over stations with hits only.
                                If colPoliPerfil.Count > 0 Then
                                    ideSondeo += 1
                                    xAct = xDesde + cont * dx
                                    yAct = yDesde + cont * dy
                                    sp = AuxMetePunto(ideSondeo, New PointF(CSng(xAct), CSng(yAct)))
                                    sondeos.Add(sp)
                                    ' Hits are ordered top to bottom and mapped linearly from
                                    ' paper to elevation, then scaled by 10. E.g. bottom paper 0
                                    ' at 100 and top paper 200 at 500: Y 50 gives 100 + 50*400/200
                                    ' = 200, stored as 2000. The elevation goes in y and the
                                    ' polyline ID in z.
                                    For Each pto As clsPunto In (From n In colPoliPerfil Order By CType(n, clsPunto).Y Descending)
                                        pepe = cotaAbajo + (pto.Y - papelAbajo) * (cotaArriba - cotaAbajo) / (papelArriba - papelAbajo)
                                        pepe *= 10
                                        coSa.Add(New punto3DconID(ideSondeo, 0, pepe, pto.IDE))
                                    Next
                                End If
                                cont += numInterPasos
                            Loop

                            If sondeos.Count > 0 And coSa.Count > 0 Then
                                ' Any existing file at the output path is deleted so the tables
                                ' are created fresh.
                                If buscaDir(ArchiMDB.NombreCompleto, FileAttribute.Normal) <> "" Then Kill(ArchiMDB.NombreCompleto)
                                If CreaAccessDB(ArchiMDB.NombreCompleto, 97) Then
                                    Dim dbs As String, consQue, consCuando, tabla As String
                                    Dim Cn As OleDb.OleDbConnection
                                    Dim gepe As punto3DconID
                                    dbs = "" : dbs &= "Provider=Microsoft.Jet.OLEDB.4.0;"
                                    dbs &= "Data Source=" & ArchiMDB.NombreCompleto & ";"
                                    Cn = New OleDb.OleDbConnection(dbs)
                                    tabla = "SONDEOS"
                                    ' One row per station, holding its rounded X/Y and DEM
                                    ' elevation times 10.
                                    consCuando = "[ID] long not NULL,[X] long not NULL,[Y] long not NULL,[COTA] short not NULL"
                                    If creaTabla(Cn, tabla, consCuando) Then
                                        consCuando = "[ID],[X],[Y],[COTA]"
                                        For Each sp In sondeos
                                            consQue = sp.ID.ToString & "," & sp.x.ToString & "," & sp.y.ToString & "," & sp.z.ToString
                                            insertaLinea(Cn, tabla, consCuando, consQue)
                                        Next
                                    End If
                                    ' Consecutive hits of the same station and polyline collapse
                                    ' into one row. The row written is the last of the run, which
                                    ' is the lowest because hits are sorted descending. E.g.
                                    ' station 1 hitting polylines 3, 3, 5 at 2000, 1800, 1500
                                    ' gives rows (1,3,1800) and (1,5,1500).
                                    tabla = "DATOS"
                                    consCuando = "[ID] long not NULL,[LITO] short not NULL,[COTA] short not NULL"
                                    If creaTabla(Cn, tabla, consCuando) Then
                                        consCuando = "[ID],[LITO],[COTA]"
                                        gepe = coSa(0)
                                        IDEaux = CInt(gepe.ID)
                                        lito = CInt(gepe.z) : cota = CInt(gepe.y)
                                        For i As Integer = 1 To coSa.Count - 1
                                            gepe = coSa(i)
                                            If IDEaux <> CInt(gepe.ID) Or lito <> gepe.z Then
                                                consQue = IDEaux.ToString & "," & lito.ToString & "," & cota.ToString
                                                insertaLinea(Cn, tabla, consCuando, consQue)
                                            End If
                                            IDEaux = CInt(gepe.ID) : lito = CInt(gepe.z) : cota = CInt(gepe.y)
                                        Next
                                        ' The final run is never written inside the loop, so it is
                                        ' written here.
                                        consQue = IDEaux.ToString & "," & lito.ToString & "," & cota.ToString
                                        insertaLinea(Cn, tabla, consCuando, consQue)
                                        ' OK is enabled only once the DATOS table has been created
                                        ' and filled.
                                        BAceptar_1.Enabled = True
                                    End If

                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Windows.Forms.Cursor.Current = puntero
    End Sub

    ''' <summary>
    ''' Rounds the station to whole coordinates and reads the DEM cell containing it. Returns ID, X,
    ''' Y and the cell value times 10 in z, matching the tenths scale of the DATOS elevations.
    ''' </summary>
    Private Function AuxMetePunto(nIDE As Integer, p2 As PointF) As punto3DconID
        Dim Ax, Ay, fila, coluCone, coluArri As Integer
        Ax = Math.Round(p2.X) : Ay = Math.Round(p2.Y)
        fila = aMDT.numFila(Ay) : coluCone = aMDT.numColu(Ax)
        coluArri = aMDT.valor(fila, coluCone) * 10
        Return New punto3DconID(nIDE, Ax, Ay, coluArri)
    End Function

    ''' <summary>
    ''' Only a file with the mdb extension is accepted. Any pick, even a rejected one, disables OK
    ''' so a previous result is not accepted for new settings.
    ''' </summary>
    Private Sub cmdBuscar_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBuscar_0.Click
        Dim nresulta As clsArchivo
        Dim cual As String = "Access (*.mdb)|*.mdb"

        nresulta = New clsArchivo
        ' Only the first entry of the returned file array is used.
        nresulta = CType(buscaArchivo(False, nresulta, "Fichero para salida de resultados...", cual, 1, False)(0), clsArchivo)
        If nresulta.NombreArchivo <> "" And nresulta.ExtensionArchivo.ToLower = "mdb" Then
            txtBuscar_0.Text = nresulta.NombreCompleto
            miPerfil.ArchiMDB = nresulta
        End If
        BAceptar_1.Enabled = False
        DaButi()
    End Sub
    ''' <summary>
    ''' Stores the chosen shapefile in the profile; a blank file name leaves the previous choice
    ''' untouched.
    ''' </summary>
    Private Sub cmdBuscar_1_Click(sender As System.Object, e As System.EventArgs) Handles cmdBuscar_1.Click
        Dim nresulta As clsArchivo
        Dim cual As String = "ESRI Shapefiles (*.shp)|*.shp"
        nresulta = New clsArchivo
        nresulta = CType(buscaArchivo(True, nresulta, "Fichero ShapeFile con el perfil geológico...", cual, 1, False)(0), clsArchivo)
        If nresulta.NombreArchivo <> "" Then
            txtBuscar_1.Text = nresulta.NombreCompleto
            miPerfil.ArchiSHP = nresulta
        End If
        DaButi()
    End Sub

    Private Sub frmMDTCorteDeSondeos_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    ''' <summary>
    ''' The form is made taller when bConRespuesta is set.
    ''' </summary>
    Private Sub frmMDTCorteDeSondeos_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        iniFormu()
        If bConRespuesta Then
            Me.Size = New Size(395, 505)
        Else
            Me.Size = New Size(395, 470)
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking the extent label sets the map view back to the DEM extent.
    ''' </summary>
    Private Sub Label5_DoubleClick(sender As System.Object, e As System.EventArgs) Handles Label5.DoubleClick
        If Not miRect Is Nothing Then _miVista.SetRecuadroMapa(miRect, True, True, True, False)
    End Sub

    ''' <summary>
    ''' Paper fields accept digits and a decimal separator but no minus sign.
    ''' </summary>
    Private Sub txtDatos_10_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_30.KeyPress, txtDatos_20.KeyPress, txtDatos_10.KeyPress, txtDatos_40.KeyPress
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
    End Sub
    ''' <summary>
    ''' The box's index picks the paper field (10 start, 20 end, 30 top, 40 bottom); values are
    ''' clamped to 0..2000, e.g. 2500 becomes 2000. An empty box leaves the profile unchanged.
    ''' </summary>
    Private Sub txtDatos_10_LostFocus(sender As Object, e As System.EventArgs) Handles txtDatos_30.LostFocus, txtDatos_20.LostFocus, txtDatos_10.LostFocus, txtDatos_40.LostFocus
        Dim tBox As TextBox
        Dim dato As Single
        Dim i As Integer
        tBox = CType(sender, TextBox)
        i = getIndex(tBox.Name)
        If tBox.Text <> "" Then
            dato = ToNumber(tBox.Text)
            dato = fMax(0, fMin(dato, 2000))
            tBox.Text = dato.ToString
            Select Case i
                Case 10
                    miPerfil.PapelDesde = dato
                Case 20
                    miPerfil.PapelHasta = dato
                Case 30
                    miPerfil.PapelArriba = dato
                Case 40
                    miPerfil.PapelAbajo = dato
            End Select
        End If
        DaButi()
    End Sub
    ''' <summary>
    ''' Coordinate fields also accept a minus sign, though the clamp below removes negative values.
    ''' </summary>
    Private Sub txtDatos_11_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_22.KeyPress, txtDatos_21.KeyPress, txtDatos_12.KeyPress, txtDatos_11.KeyPress
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal_menos, "")
    End Sub
    ''' <summary>
    ''' Odd indexes (11, 21) are X and clamp to 100000..999999, even ones (12, 22) are Y and clamp
    ''' to 1000000..9999999. E.g. an X of 50000 becomes 100000.
    ''' </summary>
    Private Sub txtDatos_11_LostFocus(sender As Object, e As System.EventArgs) Handles txtDatos_22.LostFocus, txtDatos_21.LostFocus, txtDatos_12.LostFocus, txtDatos_11.LostFocus
        Dim tBox As TextBox
        Dim dato As Single
        Dim i As Integer
        tBox = CType(sender, TextBox)
        i = getIndex(tBox.Name)
        If tBox.Text <> "" Then
            dato = ToNumber(tBox.Text)
            If i Mod 2 = 1 Then
                dato = fMax(100000, fMin(dato, 999999))
            Else
                dato = fMax(1000000, fMin(dato, 9999999))
            End If
            tBox.Text = dato.ToString
            Select Case i
                Case 11
                    miPerfil.XDesde = dato
                Case 12
                    miPerfil.YDesde = dato
                Case 21
                    miPerfil.XHasta = dato
                Case 22
                    miPerfil.YHasta = dato
            End Select
        End If
        DaButi()
    End Sub

    ''' <summary>
    ''' Elevation fields allow a minus sign, since ground below zero is valid down to the clamp.
    ''' </summary>
    Private Sub txtDatos_31_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_41.KeyPress, txtDatos_31.KeyPress
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal_menos, "")
    End Sub
    ''' <summary>
    ''' Top (31) and bottom (41) elevations are clamped to -200..2000. DaButi still requires top
    ''' above bottom.
    ''' </summary>
    Private Sub txtDatos_31_LostFocus(sender As Object, e As System.EventArgs) Handles txtDatos_41.LostFocus, txtDatos_31.LostFocus
        Dim tBox As TextBox
        Dim dato As Single
        Dim i As Integer
        tBox = CType(sender, TextBox)
        i = getIndex(tBox.Name)
        If tBox.Text <> "" Then
            dato = ToNumber(tBox.Text)
            dato = fMax(-200, fMin(dato, 2000))
            tBox.Text = dato.ToString
            Select Case i
                Case 31
                    miPerfil.CotaArriba = dato
                Case 41
                    miPerfil.CotaAbajo = dato
            End Select
        End If
        DaButi()
    End Sub
End Class

' Draws a terrain profile between two points over an elevation grid and shows it as a chart.
' Button1 reads the grid for the view's current extent into aMDT and keeps that extent in miRect.
' The two endpoints are typed in or arrive through muestraValorMDT, and each is snapped to the
' grid step. DaButi enables Button2 only when the grid is loaded and both endpoints lie inside
' miRect. Button2 samples the segment one grid step at a time, reads heights and, for line layers,
' feature IDs, copies a text table to the clipboard and passes the chart to the reusable
' frmGrafico window.
Imports funGene
Imports brimeTec
Imports funTrasero
Imports funTrasero.funDeclara
Imports funGene.funDeclara
Public Class frmMDTPerfil


    ''' <summary>
    ''' View that supplies the layers and the map extent; it is fixed when the form is built.
    ''' </summary>
    Private _miVista As clsVista
    ''' <summary>
    ''' Active layer of the view when it is a shape layer, otherwise Nothing; DaButi refuses to
    ''' enable the profile while it is Nothing.
    ''' </summary>
    Private _miCapaA As clsCapaShape
    ''' <summary>
    ''' Path of the grid file to read: sMDTInfo, or sMDE25 when sMDTInfo is empty.
    ''' </summary>
    Private eseMDT As String
    ''' <summary>
    ''' Grid loaded by Button1; it stays Nothing until then, so the profile cannot be drawn and
    ''' typed values are not snapped.
    ''' </summary>
    Private aMDT As clsMallaSingle
    ''' <summary>
    ''' Extent the grid was read for; it is also the box both endpoints must fall inside.
    ''' </summary>
    Private miRect As clsGeoRectangulo
    ''' <summary>
    ''' pinta la rejilla, cuando es el gráfico general (los mmcc solo los dibuja en la X
    ''' </summary>
    ''' <remarks></remarks>
    Private pintaCuadricula As Boolean = True
    ''' <summary>
    ''' Chart window reused across profiles; declared WithEvents so its muestraAyuda event reaches
    ''' this form.
    ''' </summary>
    Private WithEvents fGrafi As frmGrafico

    ''' <summary>
    ''' Single shared instance handed out by Instance.
    ''' </summary>
    Private Shared ChildInstance As ralnoNor.frmMDTPerfil = Nothing

    ''' <summary>
    ''' Picks the active shape layer and the grid path before the controls exist, so nothing here
    ''' may touch a control.
    ''' </summary>
    Public Sub New(ByVal oVista As clsVista)

        _miVista = oVista
        If _miVista.Count > 0 AndAlso _
            _miVista.capaActiva.Tipo_Capa = funCapas.TipoCapa.tipoShape Then
            _miCapaA = CType(_miVista.capaActiva, clsCapaShape)
        Else
            _miCapaA = Nothing
        End If
        eseMDT = IIf(sMDTInfo = "", sMDE25, sMDTInfo)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Returns whether a profile can be drawn and applies that result to Button2. Any exception
    ''' while parsing or testing the points counts as not drawable.
    ''' </summary>
    Public Function DaButi() As Boolean
        DaButi = True
        '----------- Hay que controlar ahora si está dentro del MDT o no
        If _miVista.Count <= 0 OrElse _
                _miCapaA Is Nothing OrElse _
                miRect Is Nothing OrElse _
                aMDT Is Nothing Then
            DaButi = False
        End If
        If DaButi Then
            Try
                Dim P1x As Single = ToNumber(txtDatos_11.Text)
                Dim P1y As Single = ToNumber(txtDatos_12.Text)
                Dim P2x As Single = ToNumber(txtDatos_21.Text)
                Dim P2y As Single = ToNumber(txtDatos_22.Text)

                ' Points are tested against miRect, the extent requested from the grid reader,
                ' rather than against the grid's own bounds.
                DaButi = funTopo.puntoDentro(P1x, P1y, miRect) AndAlso _
                        funTopo.puntoDentro(P2x, P2y, miRect)
            Catch ex As Exception
                DaButi = False
            End Try

        End If
        Button2.Enabled = DaButi

    End Function

    ''' <summary>
    ''' Creates the chart window when there is none or it was disposed; otherwise it swaps in the
    ''' new chart. Making it an owned form keeps it above this form.
    ''' </summary>
    Private Sub graficoVer(ByVal miGrafi As clsGrafico)

        If fGrafi Is Nothing OrElse fGrafi.IsDisposed Then
            fGrafi = frmGrafico.Instance(New clsProyectoTrasero(System.Reflection.Assembly.GetExecutingAssembly), miGrafi)
        Else
            fGrafi.ElGrafico = miGrafi
        End If
        Me.AddOwnedForm(fGrafi)
        fGrafi.Show()

    End Sub

    ''' <summary>
    ''' Returns the open form if one exists, so oVista is used only when a new form has to be built.
    ''' </summary>
    Public Shared Function Instance(ByVal oVista As clsVista) As frmMDTPerfil

        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmMDTPerfil(oVista)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function

    ''' <summary>
    ''' Snaps the point to the grid step and writes it to the first pair when opt_Desde is checked,
    ''' otherwise to the second pair. Points are ignored until a grid is loaded.
    ''' </summary>
    Public Sub muestraValorMDT(ByVal nXX As Single, ByVal nYY As Single)
        If aMDT Is Nothing Then Exit Sub
        nXX = funMDT.normalizaUTM(nXX, aMDT.PasoMallaX)
        nYY = funMDT.normalizaUTM(nYY, aMDT.PasoMallaY)

        If opt_Desde.Checked Then
            ' Par1
            txtDatos_11.Text = CStr(nXX)
            txtDatos_12.Text = CStr(nYY)

        Else
            ' Par2
            txtDatos_21.Text = CStr(nXX)
            txtDatos_22.Text = CStr(nYY)

        End If
        DaButi()

    End Sub

    Public Sub muestraValorMDT(ByVal pPunto As PointF)
        muestraValorMDT(pPunto.X, pPunto.Y)
    End Sub

    ''' <summary>
    ''' Loads the grid for the view's current extent. When the view has no layers, nothing changes
    ''' and any earlier grid stays loaded.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim CursorActual As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current

        If _miVista.Count > 0 Then
            miRect = _miVista.GetRecuadroMapa(funVistas.TipoRecuadroVista.Actual)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' Shows the extent that was read; double-clicking this label zooms the view back to
            ' it.
            Label5.Text = "Min: " & Format(miRect.xMin, "###,###") & " - " & _
                    Format(miRect.yMin, "#,###,###") & Space(5) & _
                    "Max: " & Format(miRect.xMax, "###,###") & " - " & _
                     Format(miRect.yMax, "#,###,###")

            aMDT = funMDT.lecturaDatosBinaria(eseMDT, miRect, 0, 0)
            System.Windows.Forms.Cursor.Current = CursorActual

        End If

    End Sub

    ''' <summary>
    ''' Builds the profile. Sample points are spaced one grid step apart along the segment from P1
    ''' toward P2.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim aYY As New ArrayList
        Dim aPuntos As New ArrayList
        Dim P1x As Single
        Dim P1y As Single
        Dim P2x As Single
        Dim P2y As Single
        Dim OrdenPar As punto3DconID
        Dim tDatos As DataRow

        Dim miGrafi As clsGrafico
        Dim miSerie As clsSerieDatosXY
        Dim miSerie2 As clsSerieDatosXY
        Dim MisDatosDeCampo As DataRow()
        Dim nP As Integer

        Dim dConsecutivaX As Double
        Dim dConsecutivaY As Double
        Dim nPintadas As Integer
        Dim nGrado As Integer
        Dim nIncre As Integer
        Dim nIncreX As Double
        Dim nIncreY As Double
        Dim nMax As Single
        Dim nMin As Single

        Dim dDistanciaf As Double
        Dim sID As String
        Dim CursorActual As System.Windows.Forms.Cursor
        Dim infoPerfil As String

        sID = "0"
        MisDatosDeCampo = Nothing
        CursorActual = System.Windows.Forms.Cursor.Current

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        If DaButi() Then
            '--------- Saco la recta
            P1x = ToNumber(txtDatos_11.Text)
            P1y = ToNumber(txtDatos_12.Text)

            P2x = ToNumber(txtDatos_21.Text)
            P2y = ToNumber(txtDatos_22.Text)

            dDistanciaf = funTopo.distPuntoPunto(P1x, P1y, P2x, P2y)

            ' Identical endpoints give zero length, and the method returns before any division by
            ' that length.
            If dDistanciaf <= 0 Then Exit Sub
            ' The X grid spacing sets both the walking step and the horizontal spacing of the
            ' chart.
            nGrado = aMDT.PasoMallaX
            ' The step is split along the direction of the segment. Example: P1 (0,0), P2
            ' (300,400), step 25 gives distance 500 and increments of 15 and 20.
            nIncreX = nGrado * (P2x - P1x) / dDistanciaf
            nIncreY = nGrado * (P2y - P1y) / dDistanciaf
            dConsecutivaX = P1x
            dConsecutivaY = P1y

            aPuntos.Add(New PointF(dConsecutivaX, dConsecutivaY))
            If P2x - P1x <> 0 Or P2y - P1y <> 0 Then
                ' The loop stops once the rounded remaining distance is no more than one step. In
                ' the example it ends after 19 steps at (285,380), so P2 itself is not added.
                ' Steps that fall outside the grid bounds are skipped, but the walk goes on.
                While dDistanciaf > nGrado
                    dConsecutivaX += nIncreX
                    dConsecutivaY += nIncreY
                    If funMates.InterCerrado(aMDT.xMin, dConsecutivaX, aMDT.xMax) And _
                        funMates.InterCerrado(aMDT.yMin, dConsecutivaY, aMDT.yMax) Then
                        aPuntos.Add(New PointF(dConsecutivaX, dConsecutivaY))
                    End If
                    dDistanciaf = Math.Round(funTopo.distPuntoPunto(dConsecutivaX, dConsecutivaY, P2x, P2y))
                End While
            End If

            '---- se han creado los puntos sobre una recta. Ahora saco el MapInfo
            If _miCapaA.Tipo_Elemento = TipoFormas.Lineas Then
                ' Matches the samples against the line features with a 0.1 tolerance. The result
                ' is indexed by sample position, and a Nothing entry means no feature was hit.
                MisDatosDeCampo = _miCapaA.identificaFilas(CType(aPuntos.ToArray(GetType(PointF)), PointF()), _
                                0.1F, _miVista.GetRecuadroMapa(funVistas.TipoRecuadroVista.Actual))
            Else
                MisDatosDeCampo = Nothing
            End If

            nP = 0
            nMax = Single.MinValue
            nMin = Single.MaxValue

            For Each aP As PointF In aPuntos
                '---- saco la altura

                Dim pFila As Integer = aMDT.numFila(aP.Y)
                Dim pColu As Integer = aMDT.numColu(aP.X)
                Dim Altura As Single

                Altura = aMDT.valor(pFila, pColu)

                ' Cells holding the grid's null value stay out of the min/max, but they are still
                ' added to the profile.
                If Altura <> aMDT.ValorNulo Then
                    nMax = fMax(Altura, nMax)
                    nMin = fMin(Altura, nMin)
                End If

                ' Samples without a matched feature get the ID "0". Otherwise the ID comes from
                ' the layer's CAMPO field, or from its record-number field when CAMPO is empty.
                sID = "0"
                If MisDatosDeCampo IsNot Nothing Then
                    tDatos = MisDatosDeCampo(nP)
                    If tDatos IsNot Nothing Then
                        If _miCapaA.CAMPO <> "" Then
                            sID = tDatos(_miCapaA.CAMPO).ToString
                        Else
                            sID = tDatos(_miCapaA.TablaCapa.campoRecNo).ToString
                        End If
                        OrdenPar.ID = sID
                    End If
                End If


                OrdenPar = New punto3DconID(sID, aP.X, aP.Y, Altura)
                aYY.Add(OrdenPar)
                OrdenPar = Nothing
                nP += 1

            Next aP
            '---- Creo la serie del grafico
            infoPerfil = ""
            If aYY.Count > 0 Then
                ' Text table with columns of 12, 12, 10 and 10 characters and coordinates rounded
                ' to whole units, one CRLF line per sample.
                infoPerfil = PadFillCenter("X", 12) & PadFillCenter("Y", 12) & PadFillCenter("Z", 10) _
                    & PadFillCenter("ID", 10) & vbCrLf
                For Each oP As punto3DconID In aYY
                    infoPerfil = infoPerfil & PadFillRight(Math.Round(oP.x, 0).ToString, 12) & _
                                    PadFillRight(Math.Round(oP.y, 0).ToString, 12) & _
                                    PadFillRight(Math.Round(oP.z, 0).ToString, 10) & _
                                    PadFillRight(oP.ID.ToString, 10) & vbCrLf
                Next oP
            End If
            '------- Pasa la tabla de puntos en UTM al portapapeles
            If Clipboard.ContainsText Then Clipboard.Clear()
            ' The table replaces the clipboard text, so the points can be pasted elsewhere.
            Clipboard.SetText(infoPerfil)
            '--------- fin

            Dim aX(aYY.Count) As Single
            ' The arrays hold Count+1 elements and filling starts at index 1, so element 0 stays
            ' zero in all three.
            Dim aZ(aYY.Count) As Single
            Dim aCotas(aYY.Count) As Single
            nPintadas = 1
            nIncre = 0
            sID = ""
            ' Each kept sample advances X by one step, whatever points were skipped. aCotas keeps
            ' the height only at the first sample of each run of equal IDs and stores -9999
            ' elsewhere. Example: IDs 0,0,5,5,0 give z1, -9999, z3, -9999, z5.
            For Each oP As punto3DconID In aYY
                aX(nPintadas) = nIncre
                aZ(nPintadas) = oP.z
                If sID <> oP.ID.ToString Then
                    aCotas(nPintadas) = oP.z
                    sID = oP.ID.ToString
                Else
                    aCotas(nPintadas) = -9999
                End If
                nPintadas += 1
                nIncre += nGrado
            Next oP

            miSerie = New clsSerieDatosXY
            miSerie.Nombre = "Perfil MDT"
            miSerie2 = New clsSerieDatosXY
            miSerie2.Nombre = "ID"
            miSerie.insertarDatosVector(aX, aZ, -1, -1)
            miSerie2.insertarDatosVector(aX, aCotas, -1, -1)

            miGrafi = New clsGrafico
            miGrafi.TipoDeSeries = Tipo_Serie.XY
            miGrafi.Nombre = "Perfil topográfico"

            ' The X axis is fixed to the series range, and the Y axis is fixed from 0 to 1600 with
            ' zero forced.
            miGrafi.EjeX.Obliga0 = True
            miGrafi.EjeX.TopeZoom = False
            miGrafi.EjeX.EscalaFija = True
            miGrafi.EjeX.ZoomMax = miSerie.X_max
            miGrafi.EjeX.ZoomMin = miSerie.X_min


            miGrafi.EjeY.Obliga0 = True
            miGrafi.EjeY.TopeZoom = False
            miGrafi.EjeY.EscalaFija = True
            miGrafi.EjeY.ZoomMax = 1600
            miGrafi.EjeY.ZoomMin = 0
            miGrafi.bordeSuperior = 100
            miGrafi.bordeDerecho = 20
            miGrafi.bordeInferior = 110
            miGrafi.bordeIzquierdo = 35
            miGrafi.pintaCuadricula = pintaCuadricula
            ' serie del terreno
            Dim miColor As System.Drawing.Color
            Dim eTipoRepre As Tipo_Representacion

            eTipoRepre = Tipo_Representacion.Lineas
            miColor = System.Drawing.Color.Red
            ' Terrain is drawn as a red line, and the ID marks as blue points over it.
            miGrafi.AddSerie(miSerie, eTipoRepre, miColor, 1, True, 1)

            eTipoRepre = Tipo_Representacion.Puntos
            miColor = Color.Blue
            miGrafi.AddSerie(miSerie2, eTipoRepre, miColor, 1, True, 1)

            graficoVer(miGrafi)
            miGrafi = Nothing

        End If

        System.Windows.Forms.Cursor.Current = CursorActual
    End Sub

    Private Sub fGrafi_muestraAyuda(ByVal nLoQue As Integer) Handles fGrafi.muestraAyuda
        Select Case nLoQue
            Case 1

        End Select
    End Sub


    Private Sub frmMDTPerfil_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    ''' <summary>
    ''' Button2 starts disabled, because no grid has been loaded yet.
    ''' </summary>
    Private Sub frmMDTPerfil_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.DaButi()
    End Sub

    Private Sub Label5_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label5.DoubleClick
        If miRect Is Nothing Then Exit Sub
        ' Sets the view back to the extent the grid was read for.
        _miVista.SetRecuadroMapa(miRect, True, True, True, False)
    End Sub

    Private Sub opt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opt_Hasta.CheckedChanged, opt_Desde.CheckedChanged

    End Sub

    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_11.KeyPress, txtDatos_12.KeyPress, txtDatos_21.KeyPress, txtDatos_22.KeyPress
        ' Keys are limited to digits, the decimal sign and the minus sign.
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal_menos, "")
    End Sub

    ''' <summary>
    ''' On leaving a box, its value is snapped to the X grid step (Y boxes as well) and the profile
    ''' button is re-checked.
    ''' </summary>
    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_11.LostFocus, txtDatos_12.LostFocus, txtDatos_21.LostFocus, txtDatos_22.LostFocus
        Dim nValor As Single
        Dim miControl As TextBox

        miControl = CType(sender, TextBox)
        If miControl.Text <> "" Then
            nValor = ToNumber(miControl.Text)
            If aMDT IsNot Nothing Then nValor = funMDT.normalizaUTM(nValor, aMDT.PasoMallaX)
            miControl.Text = nValor.ToString

        End If
        DaButi()

    End Sub

End Class

' Builds a ground-and-layer cross-section between two points and shows it as a chart. The user
' first picks a 3D mesh file in cmdBuscar_Click. Its bounding rectangle then limits the elevation
' grid that cargaMDT reads. Start and end coordinates come from the text boxes or from
' muestraValorMDT, and each is snapped to the grid step. DaButi enables Button2 only when the
' mesh, the grid, a shape layer and two in-bounds points are all present. Button2_Click walks the
' line, collects elevations and per-code layer depths into chart series, and passes them to
' graficoVer.
Imports funGene

Public Class frmMDTPerfilLito
  ''' <summary>
  ''' Single shared form returned by Instance; it is replaced only when it has been disposed.
  ''' </summary>
  Private Shared ChildInstance As frmMDTPerfilLito = Nothing
  Private _miVista As brimeTec.clsVista
  Private _miCapaA As brimeTec.clsCapaShape
  Private eseMDT As String
  Private aMDT As brimeTec.clsMallaSingle
  Private miRect As funGene.clsGeoRectangulo
  Private lecturaG3D As brimeTec.clsMalla3D = Nothing

  Private WithEvents fGrafi As funTrasero.frmGrafico
  ''' <summary>
  ''' Copied to the chart's grid option every time a profile is built.
  ''' </summary>
  Private pintaCuadricula As Boolean = True

  Public Sub New(ByVal oVista As brimeTec.clsVista)
    _miVista = oVista

    ' DaButi requires _miCapaA, so the profile stays disabled unless the active layer is a shape
    ' layer when the form is created.
    If _miVista.Count > 0 Then
      If _miVista.capaActiva.Tipo_Capa = brimeTec.funCapas.TipoCapa.tipoShape Then
        _miCapaA = _miVista.capaActiva
      Else
        _miCapaA = Nothing
      End If
    Else
      _miCapaA = Nothing
    End If
    ' Path of the binary elevation grid: funDeclara.sMDTInfo when it is non-empty, otherwise
    ' funDeclara.sMDE25.
    eseMDT = IIf(funDeclara.sMDTInfo = "", funDeclara.sMDE25, funDeclara.sMDTInfo)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    ' Add any initialization after the InitializeComponent() call.
  End Sub
  Private Function cargaMDT() As Boolean
    Dim lCargado = False
    ' Needs miRect, which only cmdBuscar_Click sets, so the grid is loaded for the mesh's extent
    ' rather than for the whole file.
    If _miVista.Count > 0 And (Not miRect Is Nothing) Then
      Label5.Text = "Min: " & Format(miRect.xMin, "###,###") & " - " & Format(miRect.yMin, "#,###,###") & Space(5) & "Max: " & Format(miRect.xMax, "###,###") & " - " & Format(miRect.yMax, "#,###,###")

      'Cargo el MDT binario
      aMDT = brimeTec.funMDT.lecturaDatosBinaria(eseMDT, miRect, 0, 0)
      lCargado = (Not aMDT Is Nothing)
    End If
    Return lCargado
  End Function

  Public Function DaButi() As Boolean
    Dim lHabiaCalculo As Boolean = True
    ' Each AndAlso short-circuits, so lecturaG3D.Abierto is read only after lecturaG3D is known to
    ' be non-null.
    lHabiaCalculo = _miVista.Count > 0 AndAlso (Not _miCapaA Is Nothing) AndAlso (Not lecturaG3D Is Nothing) AndAlso (lecturaG3D.Abierto) AndAlso (Not miRect Is Nothing) AndAlso (Not aMDT Is Nothing)
    If lHabiaCalculo Then
      Dim nX1, nY1, nX2, nY2 As Single
      ' ToNumber on malformed text may throw; the Catch turns that into a disabled button instead
      ' of an error.
      Try
        nX1 = txtDatos_11.Text.ToNumber
        nY1 = txtDatos_12.Text.ToNumber
        nX2 = txtDatos_21.Text.ToNumber
        nY2 = txtDatos_22.Text.ToNumber
        ' Both endpoints must lie inside the mesh rectangle, otherwise the button stays disabled.
        lHabiaCalculo = funGene.funTopo.puntoDentro(nX1, nY1, miRect) AndAlso funGene.funTopo.puntoDentro(nX2, nY2, miRect)
      Catch ex As Exception
        lHabiaCalculo = False
      End Try
    End If
    Button2.Enabled = lHabiaCalculo
    Return lHabiaCalculo
  End Function

  Private Sub graficoVer(ByVal miGrafi As funTrasero.clsGrafico)
    ' Reuses the open chart window by swapping its chart, and creates a new one only if there is
    ' none or it was closed.
    If (fGrafi Is Nothing) OrElse fGrafi.IsDisposed Then
      fGrafi = funTrasero.frmGrafico.Instance(New funTrasero.clsProyectoTrasero(Reflection.Assembly.GetExecutingAssembly), miGrafi)
    Else
      fGrafi.ElGrafico = miGrafi
    End If
    ' Owning the chart keeps it above this form and ties its lifetime to this form.
    Me.AddOwnedForm(fGrafi)
    fGrafi.Show()
  End Sub

  Shared Function Instance(ByVal oVista As brimeTec.clsVista) As frmMDTPerfilLito
    'if the instance is undefined OR we tried to load after closing without setting to nothing
    ' then create new instance
    ' else, ChildInstance was set to Nothing already after we closed, then:
    ' NOTHING to do.
    If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
      ChildInstance = New frmMDTPerfilLito(oVista)
    End If
    ChildInstance.BringToFront()
    Return ChildInstance
  End Function
  ''' <summary>
  ''' Snaps a picked map point to the grid spacing and writes it to the From or To fields, chosen by
  ''' opt_Desde, then re-checks whether the button can be enabled.
  ''' </summary>
  Public Sub muestraValorMDT(ByVal nXX As Single, ByVal nYY As Single)
    If Not aMDT Is Nothing Then
      nXX = brimeTec.funMDT.normalizaUTM(nXX, aMDT.PasoMallaX)
      nYY = brimeTec.funMDT.normalizaUTM(nYY, aMDT.PasoMallaY)
      If opt_Desde.Checked Then
        Me.txtDatos_11.Text = nXX
        Me.txtDatos_12.Text = nYY
      Else
        Me.txtDatos_21.Text = nXX
        Me.txtDatos_22.Text = nYY
      End If
      DaButi()
    End If
  End Sub
  Public Sub muestraValorMDT(ByVal pPunto As PointF)
    muestraValorMDT(pPunto.X, pPunto.Y)
  End Sub

  Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
    Dim lPuntos As New ArrayList
    Dim lPuntosFicha As New ArrayList
    Dim vPuntoCruceX(), vPuntoCruceY() As Single, miValor As Integer
    Dim miCapa As brimeTec.clsCapaShape
    Dim wPuntoNuevo As Boolean
    Dim valorMDE As Single
    Dim vDesp As Integer

    Dim infoDebajo As Point
    Dim infoSup As Point
    Dim lPuntosFichaGeneral As ArrayList
    Dim colPerfiles As New Collection
    Dim totalSondeos As Integer = 0
    Dim lPuntoFicha As Point
    Dim miPunto As PointF

    Dim cotaFichaMin, cotaFichaMax As Single

    Dim numTotal As Integer = 0

    Dim serieNueva As funTrasero.clsSerieDatosXY
    Dim miGrafi As funTrasero.clsGrafico
    Dim serieMDT As funTrasero.clsSerieDatosXY
    Dim vColores() As Color
    Dim eseColor As System.Drawing.Color

    Dim numPuntos As Integer

    Dim dMDT As Double

    Dim fila, colum As Integer
    Dim nPosi As Integer
    Dim cotaM As Single
    Dim cotaS As Single
    Dim eco As Single

    Dim paso_Y As Integer
    Dim vAvX, vAvY As Double

    Dim nX1, nY1, nX2, nY2 As Single

    Dim vIni_x, vIni_y As Double
    Dim vPunto As PointF

    Dim elTransp As Single = 0
    Dim laProf As Integer = 0
    Dim maxProf As Single
    Dim minProf As Single
    Dim codigoFicha As Integer

    Dim ardi_x, ardi_y As Double
    Dim lPuntosSondeo As ArrayList
    Dim laFicha As Point

    Me.Cursor = Cursors.WaitCursor

    If DaButi() Then
      nX1 = txtDatos_11.Text.ToNumber
      nY1 = txtDatos_12.Text.ToNumber
      nX2 = txtDatos_21.Text.ToNumber
      nY2 = txtDatos_22.Text.ToNumber
      dMDT = funGene.funTopo.distPuntoPunto(nX1, nY1, nX2, nY2)
      If dMDT <= 0 Then
        Me.Cursor = Cursors.Default
        Exit Sub
      End If

      ' The sampling step is the grid's X spacing and is used for both axes.
      paso_Y = aMDT.PasoMallaX


      ' Unit direction times the step. Example: (1000,2000) to (1000,2100) with step 25 gives
      ' d=100, so vAvX=0 and vAvY=25.
      vAvX = paso_Y * (nX2 - nX1) / dMDT
      vAvY = paso_Y * (nY2 - nY1) / dMDT

      vIni_x = nX1
      vIni_y = nY1
      lPuntos.Add(New PointF(vIni_x, vIni_y))

      If ((nX2 - nX1) <> 0) Or ((nY2 - nY1) <> 0) Then
        ' Continuing the example, the loop adds y=2025, 2050 and 2075, then stops once the rounded
        ' remaining distance reaches 25. The end point itself is not added.
        Do While dMDT > paso_Y
          vIni_x += vAvX
          vIni_y += vAvY
          ' Steps that fall outside the grid are skipped, but the walk still advances past them.
          If InterCerrado(aMDT.xMin, vIni_x, aMDT.xMax) And InterCerrado(aMDT.yMin, vIni_y, aMDT.yMax) Then
            lPuntos.Add(New PointF(vIni_x, vIni_y))
          End If

          dMDT = Math.Round(funGene.funTopo.distPuntoPunto(vIni_x, vIni_y, nX2, nY2))
        Loop
      End If

      ' Each ReDim with Count gives indices 0 to Count. Filling starts at nPosi = 1, so index 0
      ' keeps its default of 0.
      ReDim vPuntoCruceX(lPuntos.Count)
      ReDim vPuntoCruceY(lPuntos.Count)


      ReDim vColores(lPuntos.Count - 1)

      ' Start values are inverted so that the first non-null elevation sets both the minimum and
      ' the maximum.
      cotaFichaMax = Single.MinValue
      cotaFichaMin = Single.MaxValue

      nPosi = 1
      vDesp = 0

      For Each lPunto As Object In lPuntos
        vPunto = lPunto
        fila = aMDT.numFila(vPunto.Y)
        colum = aMDT.numColu(vPunto.X)

        valorMDE = aMDT.valor(fila, colum)
        ' Null grid cells are left out of the elevation range but still go into the profile array.
        If Not valorMDE = aMDT.ValorNulo Then
          cotaFichaMax = fMax(valorMDE, cotaFichaMax)
          cotaFichaMin = fMin(valorMDE, cotaFichaMin)
        End If
        ' The chart's X value is the sample index times the step, not the true distance travelled,
        ' so skipped steps are not counted.
        vPuntoCruceX(nPosi) = vDesp
        vPuntoCruceY(nPosi) = valorMDE

        ' Each returned Point is read as X = layer code and Y = depth value. Dividing Y by 10
        ' gives chart units, for example 4525 gives 452.5.
        lPuntosSondeo = lecturaG3D.leeSondeoG3D(fila, colum)

        ' lPuntosFicha tracks each code as (code, 0) while its series is open under the key
        ' "code@" in colPerfiles, or as (code, 1) after that series has been closed.
        For Each lPuntoFicha In lPuntosSondeo
          infoSup = New Point(lPuntoFicha.X, 1)
          ' The code was seen before but its run ended, so a new series is opened under the same
          ' "code@" key and the entry is switched back to open.
          If lPuntosFicha.Contains(infoSup) Then
            serieNueva = New funTrasero.clsSerieDatosXY
            serieNueva.Nombre = lPuntoFicha.X.ToString
            serieMDT = serieNueva
            insertaDatoEnSerie(serieMDT, vDesp, lPuntoFicha.Y / 10, valorMDE)
            colPerfiles.Add(serieMDT, lPuntoFicha.X.ToString & "@")
            lPuntosFicha.Remove(infoSup)

            infoSup.X = lPuntoFicha.X
            infoSup.Y = 0
            lPuntosFicha.Add(infoSup)

          Else
            infoSup.Y = 0
            ' The code is still open from the previous sample, so the point is appended to its
            ' existing series.
            If lPuntosFicha.Contains(infoSup) Then
              serieMDT = colPerfiles(infoSup.X.ToString & "@")
              insertaDatoEnSerie(serieMDT, vDesp, lPuntoFicha.Y / 10, valorMDE)
            Else
              serieNueva = New funTrasero.clsSerieDatosXY
              serieNueva.Nombre = lPuntoFicha.X.ToString
              serieMDT = serieNueva
              insertaDatoEnSerie(serieMDT, vDesp, lPuntoFicha.Y / 10, valorMDE)
              colPerfiles.Add(serieMDT, lPuntoFicha.X.ToString & "@")
              infoSup.X = lPuntoFicha.X
              infoSup.Y = 0

              lPuntosFicha.Add(infoSup)
            End If
          End If

        Next


        'siguiente punto calculado

        For numPuntos = 0 To lPuntosFicha.Count - 1
          infoSup = lPuntosFicha.Item(numPuntos)
          wPuntoNuevo = False
          If infoSup.Y = 0 Then
            For Each lPuntoFicha In lPuntosSondeo
              infoDebajo = lPuntoFicha
              If infoSup.X = infoDebajo.X Then
                wPuntoNuevo = True
                Exit For
              End If
            Next

            ' Because each run gets a unique key, one code can produce several red segments
            ' wherever the layer is interrupted along the line.
            If (Not wPuntoNuevo) And (infoSup.Y = 0) Then
              serieMDT = colPerfiles(infoSup.X.ToString & "@")
              colPerfiles.Remove(infoSup.X.ToString & "@")
              numTotal += 1
              serieMDT.IDE = infoSup.X

              colPerfiles.Add(serieMDT, infoSup.X.ToString & "_" & numTotal.ToString)
              infoSup.Y = 1
              lPuntosFicha.Item(numPuntos) = infoSup
            End If
          End If
        Next


        nPosi += 1
        vDesp += paso_Y
      Next
      serieNueva = New funTrasero.clsSerieDatosXY
      serieNueva.Nombre = "Perfil MDT"
      serieMDT = serieNueva
      ' The blue ground profile is built from the full arrays.
      serieMDT.insertarDatosVector(vPuntoCruceX, vPuntoCruceY, -1, -1)

      miGrafi = New funTrasero.clsGrafico
      With miGrafi
        .TipoDeSeries = funTrasero.funDeclara.Tipo_Serie.XY
        .Nombre = "Perfil topográfico"
        With .EjeX
          .Obliga0 = True
          .TopeZoom = False
          .EscalaFija = True
          .ZoomMax = serieMDT.X_max
          .ZoomMin = serieMDT.X_min
        End With

        ' The vertical axis is fixed at 0 to 1600 whatever the elevations are. The horizontal axis
        ' follows the profile's own X range.
        With .EjeY
          .Obliga0 = True
          .TopeZoom = False
          .EscalaFija = True
          .ZoomMax = 1600
          .ZoomMin = 0
        End With

        .bordeSuperior = 100
        .bordeDerecho = 20
        .bordeInferior = 110
        .bordeIzquierdo = 35

        .pintaCuadricula = pintaCuadricula
        Dim eseTipo As funTrasero.funDeclara.Tipo_Representacion = funTrasero.funDeclara.Tipo_Representacion.Lineas

        eseColor = Color.Blue
        .AddSerie(serieMDT, eseTipo, eseColor, 1, True, 1)
        ' Both still-open ("code@") and closed ("code_N") layer series are drawn in red.
        For Each serieMDT In colPerfiles
          eseColor = Color.Red
          .AddSerie(serieMDT, eseTipo, eseColor, 1, True, 1)
        Next

      End With
      graficoVer(miGrafi)
      miGrafi = Nothing
    End If

    Me.Cursor = Cursors.Default

  End Sub

  Private Sub insertaDatoEnSerie(ByRef esaSerie As funTrasero.clsSerieDatosXY, ByVal nXX As Single, ByVal nYY As Single, ByVal nCotaSuper As Single)
    ' A layer point is kept only if it lies strictly below the ground elevation at that sample.
    If nCotaSuper > nYY Then
      esaSerie.insertarDatos(nXX, nYY)
    End If
  End Sub


  Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar_0.Click
    ' Static, so the last folder used is remembered between clicks. On the first use it starts at
    ' the current directory.
    Static sPath As String = ""
    Dim miFileD As funGene.clsArchivo

    If sPath = "" Then sPath = funGene.funGene.dirActual

    miFileD = New funGene.clsArchivo(sPath + "*." + brimeTec.clsMalla3D.miExtension, "", "", "")
    ' The previous mesh is replaced before the dialog runs, so a cancelled or failed search leaves
    ' lecturaG3D without the old file. DaButi then disables the button.
    lecturaG3D = New brimeTec.clsMalla3D
    If lecturaG3D.buscaFichero(miFileD) Then
      miRect = New funGene.clsGeoRectangulo(lecturaG3D.xMin, lecturaG3D.yMin, lecturaG3D.xMax, lecturaG3D.yMax)
      If cargaMDT() Then
        Me.txtBuscar_0.Text = lecturaG3D.Archivo.NombreCompleto
        sPath = lecturaG3D.Archivo.PathBarra
        ' The file name, the folder and the view's study rectangle are updated only when the
        ' elevation grid also loaded for the mesh extent.
        _miVista.RecuadroEstudio = miRect
      End If
    End If
    DaButi()
  End Sub

  Private Sub fGrafi_muestraAyuda(ByVal nLoQue As Integer) Handles fGrafi.muestraAyuda
    If nLoQue = funTrasero.frmGrafico.eMsgAyuda.NoPuntos Then
      'no hay puntos exactos suficientes
    End If

  End Sub

  Private Sub frmMDTPerfilLito_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
  End Sub

  Private Sub frmMDTPerfilLito_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    DaButi()
  End Sub

  ''' <summary>
  ''' Double-clicking the extent label zooms the map to the mesh rectangle.
  ''' </summary>
  Private Sub Label5_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label5.DoubleClick
    If Not miRect Is Nothing Then
      _miVista.SetRecuadroMapa(miRect, True, True, True, False)
    End If
  End Sub

  Private Sub opt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opt_Desde.CheckedChanged, opt_Hasta.CheckedChanged
  End Sub

  Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_12.KeyPress, txtDatos_11.KeyPress, txtDatos_22.KeyPress, txtDatos_21.KeyPress
    'REAL
    e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal_menos, "")
  End Sub

  ''' <summary>
  ''' Re-snaps a typed coordinate to the grid spacing once a grid is loaded, then refreshes the
  ''' button state.
  ''' </summary>
  Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_21.LostFocus, txtDatos_22.LostFocus, txtDatos_12.LostFocus, txtDatos_11.LostFocus
    Dim txtEsta = CType(sender, TextBox)
    Dim valRes As Single
    If txtEsta.Text <> "" Then
      valRes = txtEsta.Text.ToNumber
      If Not aMDT Is Nothing Then
        valRes = brimeTec.funMDT.normalizaUTM(valRes, aMDT.PasoMallaX)
      End If
      txtEsta.Text = valRes.ToString
    End If
    DaButi()
  End Sub

End Class

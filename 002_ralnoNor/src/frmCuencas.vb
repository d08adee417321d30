' Lets the user set a point by X/Y text boxes or by a map click, and keep a grid of circles (X, Y,
' Diametro) that are drawn on the shared view. From these it asks calculaCuencaVertiente for a
' cuenca and stores the result in Presa. When that result is possible and has vertices, it raises
' TengoUnSapo with a new one-polygon shape layer. The DataSet is built on Load, so the grid and
' the buttons that read miTabla rely on that event having run. Instance keeps one form per process
' and builds a new one only after the last is disposed.
Imports funGene.funMates
Imports ralnoNor.funPresas
Imports funGene
Imports System.Math
Imports brimeTec

Public Class frmCuencas

#Region "Variables privadas"
  Private Shared ChildInstance As frmCuencas = Nothing

  ''' <summary>
  ''' Holds the single "Puntos" table. crearDataSet creates it on Load, and actualizaTabla rebinds
  ''' the grid to it after each change.
  ''' </summary>
  Private miDataSet As DataSet
  Private miTabla As DataTable
  Private miPresa As New vPresa
  Private miPoligono As brimeTec.clsShapePoligono = Nothing
  Private _miFormularioVista As clsVista
  Private _miCapaAux As brimeTec.clsCapaShape

#End Region

#Region "Eventos"
  Public Event TengoUnSapo(ByVal esaCapa As clsCapa)
  Public Event BotonPulsado(ByVal numBoton As Integer)
#End Region

#Region "Constructor"
  Public Sub New(ByVal oVista As clsVista)
    _miFormularioVista = oVista
    ' Llamada necesaria para el diseñador
    InitializeComponent()

  End Sub


#End Region

#Region "Interfaz"

  Public Property miCapa() As clsCapaShape
    Get
      Return _miCapaAux
    End Get
    Set(ByVal value As clsCapaShape)
      _miCapaAux = value
    End Set
  End Property

  Public Property miVista() As clsVista
    Get
      miVista = _miFormularioVista
    End Get
    Set(ByVal value As clsVista)
      _miFormularioVista = value
    End Set
  End Property

  Public Property PoligonoCerrada() As clsShapePoligono
    Get
      Return miPoligono
    End Get
    Set(ByVal value As clsShapePoligono)
      miPoligono = value
    End Set
  End Property

  Public Property Presa() As vPresa
    Get
      Return miPresa
    End Get
    Set(ByVal value As vPresa)
      miPresa = value
    End Set
  End Property

#End Region

#Region "Funciones privadas"
  ''' <summary>
  ''' Runs after every add or remove. It rebinds and rebuilds the style; agregarEstiloDataGrid
  ''' clears TableStyles first, so styles do not pile up.
  ''' </summary>
  Private Sub actualizaTabla()
    CtlDataGrid1.SetDataBinding(miDataSet, "Puntos")
    agregarEstiloDataGrid()
  End Sub

  Private Sub agregarEstiloDataGrid()
    ' Must equal the DataTable name set in crearDataSet, or the table style will not map to the
    ' bound table.
    Dim nombretablaESTFICHA As String = "Puntos"

    With CtlDataGrid1
      With .TableStyles
        .Clear()
      End With

      .CaptionVisible = False
      .AllowNavigation = False
      .AllowColResize = False
      .AllowRowResize = False
      .AllowSelect = False
      .AllowSorting = False
      .AlternatingBackColor = System.Drawing.Color.FromArgb(255, 224, 255, 224)
      .MultiSelect = False
      .PreferredRowHeight = 16
      .ReadOnly = False
      .RowHeaderWidth = 15
      .ColumnHeadersVisible = True
      .NumFilasTitulo = 1
      .HayColSel = False

      Dim miTableStyle1 As New braraZo.ctlDataGridTableStyle(CtlDataGrid1, nombretablaESTFICHA)
      With miTableStyle1

      End With

      ' The columns take integers only, with X from 100000 to 900000, Y from 1000000 to 9000000
      ' and Diametro from 5 to 2500.
      Dim miTextBoxCol1Def As New braraZo.ctlDataGridTextBoxColumnSoloNumeros(miTableStyle1, "X")
      With miTextBoxCol1Def
        .Alignment = HorizontalAlignment.Right
        .HeaderText = "X UTM"
        .EsDecimal = False
        .ValorMin = 100000
        .ValorMax = 900000
        .ReadOnly = False
        .Width = 50
      End With
      miTableStyle1.GridColumnStyles.Add(miTextBoxCol1Def)
      miTextBoxCol1Def = Nothing

      miTextBoxCol1Def = New braraZo.ctlDataGridTextBoxColumnSoloNumeros(miTableStyle1, "Y")
      With miTextBoxCol1Def
        .Alignment = HorizontalAlignment.Right
        .HeaderText = "Y UTM"
        .EsDecimal = False
        .ValorMin = 1000000
        .ValorMax = 9000000
        .ReadOnly = False
        .Width = 50
      End With
      miTableStyle1.GridColumnStyles.Add(miTextBoxCol1Def)
      miTextBoxCol1Def = Nothing

      miTextBoxCol1Def = New braraZo.ctlDataGridTextBoxColumnSoloNumeros(miTableStyle1, "Diametro")
      With miTextBoxCol1Def
        .Alignment = HorizontalAlignment.Right
        .HeaderText = "Diámetro"
        .EsDecimal = False
        .ValorMin = 5
        .ValorMax = 2500
        .ReadOnly = False
        .Width = 50
      End With
      miTableStyle1.GridColumnStyles.Add(miTextBoxCol1Def)
      miTextBoxCol1Def = Nothing


      .TableStyles.Add(miTableStyle1)

      .AjustaAnchoTodas()
    End With

  End Sub

  Private Sub crearDataSet()
    miDataSet = New DataSet("MiDataSet")
    miTabla = New DataTable("Puntos")

    Dim miColumna As DataColumn

    ' X and Y are stored as Single and Diametro as Int32. The drawing and calculation loops read
    ' all three back as Single.
    miColumna = New DataColumn("X", GetType(System.Single))
    miTabla.Columns.Add(miColumna)
    miColumna = Nothing

    miColumna = New DataColumn("Y", GetType(System.Single))
    miTabla.Columns.Add(miColumna)
    miColumna = Nothing

    miColumna = New DataColumn("Diametro", GetType(System.Int32))
    miTabla.Columns.Add(miColumna)
    miColumna = Nothing

    miDataSet.Tables.Add(miTabla)
  End Sub

#End Region

#Region "Métodos públicos"
  ''' <summary>
  ''' Copies the clicked coordinates into the text boxes, then draws the point. Returns False, with
  ''' nothing drawn, when the point lies outside the current view rectangle.
  ''' </summary>
  Public Function capturaPunto(ByVal esePunto As System.Drawing.PointF) As Boolean
    Me.txtDatosX.Text = esePunto.X.ToString
    Me.txtDatosY.Text = esePunto.Y.ToString

    Return Me.pintaPunto()
  End Function

  Public Function pintaPunto(ByVal G As System.Drawing.Graphics) As Boolean

    Dim eseRectangulo As clsGeoRectangulo = _miFormularioVista.GetRecuadroMapa(funVistas.TipoRecuadroVista.Actual)

    ' Val is used for the range test, so a text box that Val reads as 0 fails this check before
    ' CSng is reached below.
    If InterAbierto(CDbl(eseRectangulo.xMin), Val(Me.txtDatosX.Text), CDbl(eseRectangulo.xMax)) And _
       InterAbierto(CDbl(eseRectangulo.yMin), Val(Me.txtDatosY.Text), CDbl(eseRectangulo.yMax)) Then

      Dim n As Integer = 3
      Using miLapiz As New Pen(Color.Blue), miBrocha As New SolidBrush(Color.Blue)
        funVistas.pintaPunto(_miFormularioVista, G, "1", CSng(Me.txtDatosX.Text), CSng(Me.txtDatosY.Text), 0, n, False, miLapiz, miBrocha)
      End Using
      Return True
    End If

    Return False

  End Function

  Public Function pintaPunto() As Boolean
    ' Draws straight on the view's canvas with a Graphics that is disposed at once. The overload
    ' taking G lets a paint handler supply its own.
    Using G As Graphics = _miFormularioVista.Lienzo.CreateGraphics
      Return pintaPunto(G)
    End Using
  End Function

  Public Function pintaTodo() As Boolean
    Using G As Graphics = _miFormularioVista.Lienzo.CreateGraphics
      Return pintaTodo(G)
    End Using
  End Function

  Public Function pintaTodo(ByVal G As System.Drawing.Graphics) As Boolean
    Dim eseRectangulo As clsGeoRectangulo = _miFormularioVista.GetRecuadroMapa(funVistas.TipoRecuadroVista.Actual)
    Dim i As Integer
    Dim miX, miY, miDiametro As Single

    ' Circles are drawn only when the point itself was drawn. If the point is outside the view,
    ' nothing is drawn and the result is False.
    If Me.pintaPunto(G) Then

      For Each filaReg As DataRow In miTabla.Rows
        miX = chequeaValorNulo(filaReg, miTabla.Columns.Item("X"), OleDb.OleDbType.Single)
        miY = chequeaValorNulo(filaReg, miTabla.Columns.Item("Y"), OleDb.OleDbType.Single)

        miDiametro = chequeaValorNulo(filaReg, miTabla.Columns.Item("Diametro"), OleDb.OleDbType.Single)

        If InterAbierto(eseRectangulo.xMin, miX, eseRectangulo.xMax) And _
           InterAbierto(eseRectangulo.yMin, miY, eseRectangulo.yMax) And _
           miDiametro > 0 Then
          ' i counts only the circles actually drawn, so labels run without gaps. For example,
          ' with rows A (outside the view), B and C, the labels are 1 for B and 2 for C.
          i = i + 1


          Using miLapiz As New Pen(Color.Blue)
            funVistas.pintaCirculo(_miFormularioVista, G, i.ToString, miX, miY, CInt(miDiametro), True, miLapiz, Nothing)
          End Using
        End If

      Next
      Return True
    End If

    Return False
  End Function
#End Region

#Region "Interfaz Privada"
  ''' <summary>
  ''' Returns the one live form. oVista is used only when a new form is created; later calls keep
  ''' the view the form already has.
  ''' </summary>
  Public Overloads Shared Function Instance(ByVal oVista As clsVista) As frmCuencas
    If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
      ChildInstance = New frmCuencas(oVista)
    End If
    ChildInstance.BringToFront()
    Return ChildInstance
  End Function

  Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
    ' A new row starts at 0,0 with diameter 100, which puts it outside the X/Y ranges the grid
    ' columns declare until the user edits it.
    Dim miFila As DataRow = miTabla.NewRow()

    miFila("X") = 0
    miFila("Y") = 0
    miFila("Diametro") = 100
    miTabla.Rows.Add(miFila)
    actualizaTabla()

  End Sub

  Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
    If miTabla.Rows.Count > 0 Then
      Dim filaSel As Integer = Me.CtlDataGrid1.FilaSel
      ' Removes a row only when the grid's selected row lies between 0 and Filas-1; any other
      ' selection does nothing.
      If InterCerrado(0, filaSel, Me.CtlDataGrid1.Filas - 1) Then
        miTabla.Rows.RemoveAt(filaSel)
        actualizaTabla()
      End If
    End If

  End Sub

  Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
    Dim miNumID As Integer = 1
    Dim miCamposSHP As New ArrayList
    Dim misGeometrias As New ArrayList
    Dim miGeometria As brimeTec.clsShapePoligono
    Dim lPuntos() As PointF
    Dim miLista As ArrayList
    Dim miNuevaCapa As brimeTec.clsCapa

    Dim miValores As ArrayList

    Dim miPunto, miPuntoVert As PointF
    Dim miRecuadro As funGene.clsGeoRectangulo
    Dim miX, miY, miDiametro As Single

    miRecuadro = _miFormularioVista.GetRecuadroMapa(funVistas.TipoRecuadroVista.Actual)
    ' These resets matter only when the point is outside the view: Presa then keeps bPosible False
    ' and nCuenca 0. Otherwise Presa is replaced below.
    miPresa.bPosible = False
    miPresa.nCuenca = 0

    If InterAbierto(CDbl(miRecuadro.xMin), Val(Me.txtDatosX.Text), CDbl(miRecuadro.xMax)) And _
       InterAbierto(CDbl(miRecuadro.yMin), Val(Me.txtDatosY.Text), CDbl(miRecuadro.yMax)) Then

      'Desactivamos el abandono manual
      Me.chkUtil_1.Checked = False
      ' Setting Checked in code does not raise Click, so the handler is called by hand. Because
      ' the box is now unchecked, it raises BotonPulsado(0).
      Me.chkUtil_1_Click(Me.chkUtil_1, New System.EventArgs)

      miPuntoVert = New PointF(CSng(Me.txtDatosX.Text), CSng(Me.txtDatosY.Text))

      miLista = New ArrayList

      ' The first list entry is PoligonoCerrada when it is set. Otherwise it is a
      ' PoligonoCircunferencia polygon around the point, with 25 where rows pass their Diametro,
      ' and ID 1.
      If Not miPoligono Is Nothing Then
        miGeometria = miPoligono

      Else
        lPuntos = funTopo.PoligonoCircunferencia(miPuntoVert, 25, 36)
        miGeometria = funShapes.creaPoligono(miNumID, lPuntos)

      End If

      miLista.Add(miGeometria)

      '----- Carga las estaciones y sus cuencas pequeñas
      For Each filaReg As DataRow In miTabla.Rows
        miX = chequeaValorNulo(filaReg, miTabla.Columns.Item("X"), OleDb.OleDbType.Single)
        miY = chequeaValorNulo(filaReg, miTabla.Columns.Item("Y"), OleDb.OleDbType.Single)
        ' Unlike pintaTodo, this loop adds every row whatever its position or diameter. The rows
        ' take IDs 2, 3, … in table order.
        miDiametro = chequeaValorNulo(filaReg, miTabla.Columns.Item("Diametro"), OleDb.OleDbType.Single)

        miPunto = New PointF(miX, miY)
        lPuntos = funTopo.PoligonoCircunferencia(miPunto, miDiametro, 36)

        miNumID += 1
        miGeometria = funShapes.creaPoligono(miNumID, lPuntos)

        miLista.Add(miGeometria)
      Next

      '----- Pintar la estación
      Me.pintaTodo()


      '----- Obtenemos la cuenca
      miPresa = calculaCuencaVertiente(miPuntoVert, miLista)

      If miPresa.bPosible Then
        miValores = New ArrayList
        miValores.Add(New Object() {1})
        ' One ID field with one value row {1}, matching the single geometry put in the layer.
        miCamposSHP.Add(New clsCampo("ID", "System.Int32", 11, 0, "", False, False, ""))

        miGeometria = miPresa.cuenca

        If miGeometria.Count > 0 Then
          misGeometrias.Clear()
          misGeometrias.Add(miGeometria)

          miNuevaCapa = funShapes.creaCapaShape(funCapas.TipoFormas.Poligonos, "Cuenca vertiente", _
                                        miCamposSHP, misGeometrias, miValores)

          ' Divides the area by 1,000,000, so an area of 2,500,000 gives 2.5. nCuenca is set even
          ' when the layer's name comes back empty and no event is raised.
          miPresa.nCuenca = miGeometria.Area / 1000000  '(en km2)
          If miNuevaCapa.Nombre <> "" Then
            'Se carga la capa
            RaiseEvent TengoUnSapo(miNuevaCapa)
          End If
        End If
      End If

    End If
  End Sub

  Private Sub Button5_Click(sender As Object, e As EventArgs)

  End Sub

  Private Sub Button7_Click(sender As Object, e As EventArgs)

  End Sub

  Public Sub chkUtil_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUtil_1.Click
    Dim Index As Integer
    Dim numBoton As Integer
    Dim esteCheckBox As CheckBox = sender

    ' A box with an empty Name returns without raising BotonPulsado.
    If esteCheckBox.Name = "" Then Exit Sub  'fallo de implementación
    Index = funMisce.getIndex(esteCheckBox.Name)
    ' If getIndex returns 1, numBoton is 11; an index of 0 or less gives 0. An unchecked box
    ' always sends 0.
    numBoton = CInt(IIf(Index > 0, 10 + Index, 0))

    If esteCheckBox.Checked = False Then
      numBoton = 0
    End If
    RaiseEvent BotonPulsado(numBoton)
  End Sub

  Private Sub cmdSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
    Me.Close()
  End Sub

  Private Sub frmCuencas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' The DataSet has to exist before the first binding and before any button reads miTabla.
    Me.crearDataSet()
    actualizaTabla()
  End Sub

  Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")

  End Sub

  Private Sub txtDatosX_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    Dim eseCuadroTexto As System.Windows.Forms.TextBox

    eseCuadroTexto = sender
    If Val(eseCuadroTexto.Text) < 100000 Then eseCuadroTexto.Text = "100000"
    If Val(eseCuadroTexto.Text) > 900000 Then eseCuadroTexto.Text = "900000"
  End Sub

  Private Sub txtDatosY_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    Dim eseCuadroTexto As System.Windows.Forms.TextBox

    eseCuadroTexto = sender
    If Val(eseCuadroTexto.Text) < 1000000 Then eseCuadroTexto.Text = "1000000"
    If Val(eseCuadroTexto.Text) > 9000000 Then eseCuadroTexto.Text = "9000000"


  End Sub

#End Region

End Class

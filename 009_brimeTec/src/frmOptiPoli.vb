' Turns a selected polygon into a derived one: a convex hull, a copy with fewer vertices, a
' buffer, or a version with vertices edited by hand in a grid. Outside code calls Optimiza with
' the shape, and nothing happens unless CheckBox3 is checked. Optimiza reads the combo choice,
' sends the shape to increibleHull, quitaVertices or hazmeUnBuffer, and wraps any result in a
' temporary layer through capaQueTeMeto. For manual editing it only fills and binds the Vertices
' table. btnGenerar later rebuilds a polygon from the rows still marked visible and raises
' TengoUnSapo with the new layer.
Imports funGDI.funRelleno.tipoGradiente
Imports funGene.funExtensiones
Imports funGene.funMisce
Imports funGene.funValidaTeclas
Imports funGene.funDeclara
Imports funGene.clsCampo
Imports funCapas.TipoFormas

Public Class frmOptiPoli
  ''' <summary>
  ''' Shared single form reused by Instance until it is disposed.
  ''' </summary>
  Private Shared ChildInstance As frmOptiPoli = Nothing
  Private _miFormularioVista As clsVista
  Private _miCapaActiva As clsCapa
  ''' <summary>
  ''' Shape whose main part crearDataSet reads. Optimiza sets it before dispatching.
  ''' </summary>
  Private _miElemento As clsShape
  ''' <summary>
  ''' Created by crearDataSet, so both stay Nothing until manual editing (option 4) has run once.
  ''' btnGenerar checks miTabla for that reason.
  ''' </summary>
  Private miDataSet As DataSet
  Private miTabla As DataTable

  ''' <summary>
  ''' Raised only from btnGenerar, carrying the layer built from the edited vertices.
  ''' </summary>
  Public Event TengoUnSapo(esaCapa As clsCapaShape)
  Public Property ElementoSelec() As clsShape
    Get
      Return _miElemento
    End Get
    Set(ByVal Value As clsShape)
      _miElemento = Value
    End Set
  End Property
  Public Property miCapa() As clsCapa
    Get
      Return _miCapaActiva
    End Get
    Set(ByVal Value As clsCapa)
      _miCapaActiva = Value
      ' The form is shown only while the assigned layer holds polygons.
      Me.Visible = (_miCapaActiva.Tipo_Elemento = funCapas.TipoFormas.Poligonos)
    End Set
  End Property
  Public Property miVista() As clsVista
    Get
      Return _miFormularioVista
    End Get
    Set(ByVal Value As clsVista)
      _miFormularioVista = Value
    End Set
  End Property
  ''' <summary>
  ''' Read by capaQueTeMeto to decide whether vertex markers are drawn on the result.
  ''' </summary>
  Public ReadOnly Property VerVertices As Boolean
    Get
      Return CheckBox2.Checked
    End Get
  End Property

  ''' <summary>
  ''' Fields are set directly, so the miCapa setter's visibility rule does not run here.
  ''' </summary>
  Public Sub New(oVista As clsVista, oCapa As clsCapa)
    _miFormularioVista = oVista
    _miCapaActiva = oCapa
    InitializeComponent()
  End Sub

  ''' <summary>
  ''' The arguments are used only when a new form is built; a live instance keeps the view and layer
  ''' it was created with.
  ''' </summary>
  Shared Function Instance(oVista As clsVista, oCapa As clsCapa) As frmOptiPoli
    If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
      ChildInstance = New frmOptiPoli(oVista, oCapa)
    End If
    ChildInstance.BringToFront()
    Return ChildInstance
  End Function

  ''' <summary>
  ''' Must run after crearDataSet, because it binds the grid to the "Vertices" table that method
  ''' creates.
  ''' </summary>
  Private Sub actualizaTabla()
    DataGrid1.SetDataBinding(miDataSet, "Vertices")
    agregarEstiloTabla()
  End Sub
  ''' <summary>
  ''' Clears any previous styles and rebuilds one table style for "Vertices". Each column style's
  ''' mapping name must match a DataColumn name from crearDataSet, or the column is not shown.
  ''' </summary>
  Private Sub agregarEstiloTabla()
    With DataGrid1
      .TableStyles.Clear()
      .AllowNavigation = False
      .AllowColResize = False
      .AllowRowResize = False
      .AllowSelect = False
      .AllowSorting = False
      .AlternatingBackColor = Color.PaleGoldenrod
      .CaptionVisible = False
      .ColumnHeadersVisible = True
      .Font = New Font("Arial", 8.0!)
      .HayColSel = False
      .HeaderFont = New Font("Arial", 8.0!, FontStyle.Bold)
      .MultiSelect = False
      .PreferredRowHeight = 20
      .ReadOnly = False
      .RowHeadersVisible = False
      .Titulo_Color1 = Color.LightSeaGreen
      .Titulo_Color2 = Color.FromArgb(255, 221, 236, 254)
      .AllowNew = False
    End With

    Dim ts2 As New braraZo.ctlDataGridTableStyle(DataGrid1, "Vertices")
    With ts2
    End With

    Dim column As New braraZo.ctlDataGridBoolColumn(ts2, "Visible")
    With column
      .Width = 50
      .Alignment = HorizontalAlignment.Center
    End With
    ts2.GridColumnStyles.Add(column)
    column = Nothing

    ' Vertex index, read-only; entry is limited to integers from 0 to 1000.
    Dim column1 As New braraZo.ctlDataGridTextBoxColumnSoloNumeros(ts2, "Numero")
    With column1
      .Alignment = HorizontalAlignment.Right
      .HeaderText = "Num."
      .EsDecimal = False
      .ValorMin = 0
      .ValorMax = 1000
      .ReadOnly = True
      .Width = 40
    End With
    ts2.GridColumnStyles.Add(column1)
    column1 = Nothing

    ' Editable, integers only, between 100000 and 900000.
    column1 = New braraZo.ctlDataGridTextBoxColumnSoloNumeros(ts2, "X_UTM")
    With column1
      .Alignment = HorizontalAlignment.Right
      .HeaderText = "X UTM"
      .EsDecimal = False
      .ValorMin = 100000
      .ValorMax = 900000
      .ReadOnly = False
      .Width = 60
    End With
    ts2.GridColumnStyles.Add(column1)
    column1 = Nothing

    ' Editable, integers only, between 1000000 and 9000000.
    column1 = New braraZo.ctlDataGridTextBoxColumnSoloNumeros(ts2, "Y_UTM")
    With column1
      .Alignment = HorizontalAlignment.Right
      .HeaderText = "Y UTM"
      .EsDecimal = False
      .ValorMin = 1000000
      .ValorMax = 9000000
      .ReadOnly = False
      .Width = 60
    End With
    ts2.GridColumnStyles.Add(column1)
    column1 = Nothing

    DataGrid1.TableStyles.Add(ts2)

    DataGrid1.AjustaAnchoTodas()
  End Sub
  ''' <summary>
  ''' Builds a fresh dataset on every call. Coordinates are stored as String, so btnGenerar converts
  ''' them back with CSng.
  ''' </summary>
  Private Sub crearDataSet()
    miDataSet = New DataSet("MiDataSet")
    miTabla = New DataTable("Vertices")
    Dim column As New DataColumn("Visible", GetType(Boolean))
    miTabla.Columns.Add(column)
    column = Nothing
    column = New DataColumn("Numero", GetType(Integer))
    miTabla.Columns.Add(column)
    column = Nothing
    column = New DataColumn("X_UTM", GetType(String))
    miTabla.Columns.Add(column)
    column = Nothing
    column = New DataColumn("Y_UTM", GetType(String))
    miTabla.Columns.Add(column)
    column = Nothing
    miDataSet.Tables.Add(miTabla)

    ' Optimiza calls this only after checking that the shape holds polygons, so the conversion
    ' holds.
    Dim miPoli As clsShapePoligono = _miElemento
    Dim partePrincipal As clsShapePart = miPoli.subPoligonoPrincipal
    ' The last point of the main part repeats the first, so it is skipped. A square stored as 5
    ' points gives 4 rows numbered 0 to 3.
    For i As Integer = 0 To partePrincipal.Count - 2 'OJO hay un vértice repetido
      Dim MiPt As PointF = partePrincipal.Item(i)
      Dim oReg As DataRow = miTabla.NewRow
      oReg("Visible") = True
      oReg("Numero") = i
      ' Coordinates are rounded to whole units, so fractions are lost if the polygon is
      ' regenerated from the grid.
      oReg("X_UTM") = Math.Round(MiPt.X)
      oReg("Y_UTM") = Math.Round(MiPt.Y)
      miTabla.Rows.Add(oReg)
    Next
  End Sub

  ''' <summary>
  ''' Wraps a polygon in a one-record layer with a single integer "ID" field whose value is 1. It
  ''' returns Nothing unless there is at least one part and more than 3 vertices, counting the
  ''' repeated closing vertex, which means at least a triangle.
  ''' </summary>
  Private Function capaQueTeMeto(miPoli As clsShapePoligono) As clsCapaShape
    Dim nCampos As New ArrayList
    Dim unaleyenda As ArrayList = Nothing
    If miPoli.Count > 0 And miPoli.Vertices > 3 Then
      ' Subtracts 1 so the repeated closing vertex is not counted.
      Label2.Text = "Número de vértices del polígono resultante: " & miPoli.Vertices - 1
      Dim miElemento As New ArrayList
      Dim miCampo As New ArrayList
      Dim miSerieDatos() As Object = {1}
      miElemento.Add(miPoli)
      miCampo.Add(miSerieDatos)
      nCampos.Add(New funGene.clsCampo("ID", "System.Int32", 11, 0, "", False, False, ""))
      '' crea el objeto para la capa virtual
      Dim miCapaTemp As clsCapaShape = funShapes.creaCapaShape(funCapas.TipoFormas.Poligonos, "Nuevo polígono", nCampos, miElemento, miCampo)
      miCapaTemp.Nombre = ""
      unaleyenda = New ArrayList
      Dim SimbTemp As funGDI.clsSimbolo = funCapas.nuevoSimboloDefecto(0, "", funCapas.TipoFormas.Poligonos)
      SimbTemp.nStyle = 1
      ' Vertex markers follow CheckBox2 only below 50 vertices; otherwise the default symbol
      ' setting stays.
      If miPoli.Vertices < 50 Then SimbTemp.bVertex = VerVertices
      unaleyenda.Add(SimbTemp)
      SimbTemp = Nothing
      miCapaTemp.MiLeyenda = unaleyenda
      unaleyenda = Nothing
      Return miCapaTemp
    End If
    Return Nothing
  End Function

  ''' <summary>
  ''' Only the main part is buffered, by the distance in TextBox3. lineasBuffer fills two point
  ''' lists, and optValor_3 picks which one becomes the polygon.
  ''' </summary>
  Private Function hazmeUnBuffer(eseEle As clsShape) As clsShapePoligono
    Dim vecesNueva As New ArrayList
    Dim vecesAntigua As New ArrayList
    If eseEle.Tipo = funCapas.TipoFormas.Poligonos Then
      Dim miPoli As clsShapePoligono = eseEle
      Dim partePrincipal As clsShapePart = miPoli.subPoligonoPrincipal

      Dim distancia As Single = ToNumber(TextBox3.Text)
      funTopoOverlay.lineasBuffer(partePrincipal, distancia, vecesNueva, vecesAntigua, True, 1)
      If optValor_3.Checked Then
        Return funShapes.creaPoligono(1, vecesNueva)
      Else
        Return funShapes.creaPoligono(1, vecesAntigua)
      End If
    Else
      Return Nothing
    End If
  End Function

  ''' <summary>
  ''' An already convex polygon is returned unchanged, so the hull is computed only when needed.
  ''' Non-polygons give Nothing.
  ''' </summary>
  Private Function increibleHull(eseEle As clsShape) As clsShapePoligono
    If eseEle.Tipo = funCapas.TipoFormas.Poligonos Then
      If funTopoPlus.EsConvexo(eseEle) Then
        Return eseEle
      Else
        Return funTopoPlus.ConvexHull(eseEle, False)
      End If
    End If
    Return Nothing
  End Function

  Public Function Optimiza(eseEle As clsShape) As clsCapa
    Dim mTipo As vTipoDuplo = ComboBox_1.SelectedItem
    Dim miPoli As clsShapePoligono
    ' Labels and table rows are cleared on every call, so results from an earlier shape do not
    ' linger.
    Label2.Text = ""
    Label4.Text = ""
    If miTabla IsNot Nothing Then
      miTabla.Clear()
    End If
    DataGrid1.SetDataBinding(miDataSet, "Vertices")

    ' With CheckBox3 unchecked, the method returns Nothing and the shape is ignored.
    If CheckBox3.Checked Then
      _miElemento = eseEle
      Label4.Text = "Número de vértices del polígono inicial: " & eseEle.Vertices - 1
      If CheckBox3.Checked Then

        Select Case mTipo.nIDE
          Case 1 'hull
            miPoli = increibleHull(eseEle)
          Case 2
            miPoli = quitaVertices(eseEle)
          Case 3
            miPoli = hazmeUnBuffer(eseEle)
          Case 4
            miPoli = Nothing
            ' Editing is offered only for polygons under 50 vertices. This branch always returns
            ' Nothing, and the result arrives later through btnGenerar and TengoUnSapo.
            If eseEle.Tipo = funCapas.TipoFormas.Poligonos AndAlso eseEle.Vertices < 50 Then
              crearDataSet()
              actualizaTabla()
            End If
          Case Else
            miPoli = Nothing
        End Select
        If miPoli IsNot Nothing Then Return capaQueTeMeto(miPoli)
      End If
    End If
    Return Nothing
  End Function

  ''' <summary>
  ''' Radio buttons 0, 1 and 2 map to tipoRecorte 1, 2 and 3, and only 3 sets porPendiente. TextBox1
  ''' and TextBox2 give the limit and the iteration count. The fixed values 50 and 20 are also
  ''' passed to OptimizaPoligono.
  ''' </summary>
  Private Function quitaVertices(eseEle As clsShape) As clsShapePoligono
    If eseEle.Tipo = funCapas.TipoFormas.Poligonos Then
      Dim nuevoPoli As ArrayList
      Dim porPendiente As Boolean
      Dim quitaReducida As Boolean
      Dim CasiLimite As Integer
      Dim MaxIter As Integer
      Dim tipoRecorte As Integer
      If optValor_0.Checked Then
        tipoRecorte = 1
      ElseIf optValor_1.Checked Then
        tipoRecorte = 2
      Else
        tipoRecorte = 3
      End If
      quitaReducida = CheckBox1.Checked
      porPendiente = (tipoRecorte = 3)
      CasiLimite = ToNumber(TextBox1.Text)
      MaxIter = ToNumber(TextBox2.Text)
      Dim terrenin As Integer = 50
      Dim MinimoPuntos As Integer = 20
      nuevoPoli = funTopoTri.OptimizaPoligono(eseEle, CasiLimite, MaxIter, MinimoPuntos, terrenin, tipoRecorte, quitaReducida, porPendiente)
      ' At least 3 points are needed to form a polygon; otherwise Nothing is returned.
      If nuevoPoli.Count > 2 Then
        Return funShapes.creaPoligono(1, nuevoPoli)
      End If
    End If
    Return Nothing

  End Function

  <System.Diagnostics.DebuggerStepThrough()> _
  Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
    ' For WM_SYSCOMMAND, the low four bits of WParam are masked off. SC_SIZE (F000) is then
    ' swallowed, so the user cannot start a system resize of the form.
    If m.Msg = &H112 Then
      If (m.WParam.ToInt32() And &HFFF0) = &HF000 Then
        Exit Sub
      End If
    End If
    MyBase.WndProc(m)
  End Sub

  Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
    Me.Close()
  End Sub
  ''' <summary>
  ''' Rows unticked in the Visible column are dropped, and the rest become the new outline in row
  ''' order. At least 3 points are needed, for example 4 rows with one unticked give a triangle.
  ''' </summary>
  Private Sub btnGenerar_Click(sender As System.Object, e As System.EventArgs) Handles btnGenerar.Click
    Dim nuevoPoli As clsShapePoligono
    Dim MiCapatemp As clsCapaShape
    Dim miPoligonoNuevo As New ArrayList
    If miTabla IsNot Nothing Then
      If miTabla.Rows.Count > 0 Then
        Dim oReg As DataRow
        For Each oReg In miTabla.Rows
          If CBool(oReg("Visible")) Then
            miPoligonoNuevo.Add(New PointF(CSng(oReg("X_UTM")), CSng(oReg("Y_UTM"))))
          End If
        Next
        If miPoligonoNuevo.Count > 2 Then
          nuevoPoli = funShapes.creaPoligono(1, miPoligonoNuevo)
          Label2.Text = "Número de vértices del polígono resultante: " & nuevoPoli.Vertices - 1
          MiCapatemp = capaQueTeMeto(nuevoPoli)
          If MiCapatemp IsNot Nothing Then
            RaiseEvent TengoUnSapo(MiCapatemp)
          End If
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' The caption shows the action a click will take, not the current state.
  ''' </summary>
  Private Sub CheckBox3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox3.CheckedChanged
    If CheckBox3.Checked Then
      CheckBox3.Text = "Desactivar"
      CheckBox3.ForeColor = Color.Red
    Else
      CheckBox3.Text = "Activar"
      CheckBox3.ForeColor = Color.Green
    End If
  End Sub

  Private Sub ComboBox_1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox_1.SelectedIndexChanged
    Dim mTipo As vTipoDuplo = ComboBox_1.SelectedItem
    Label2.Text = ""
    Label4.Text = ""
    Select Case mTipo.nIDE
      ' The hull takes no parameters, so the vertex group stays visible but disabled.
      Case 1 'hull
        grupo1_1.Visible = True
        grupo1_1.Enabled = False
        grupo1_2.Visible = False
        grupo1_3.Visible = False
      Case 2
        grupo1_1.Visible = True
        grupo1_1.Enabled = True
        grupo1_2.Visible = False
        grupo1_3.Visible = False
      Case 3
        ' The three groups share one location, set in Load, so exactly one is shown for each
        ' choice.
        grupo1_1.Visible = False
        grupo1_2.Visible = True
        grupo1_3.Visible = False
      Case 4
        grupo1_1.Visible = False
        grupo1_2.Visible = False
        grupo1_3.Visible = True
    End Select

  End Sub

  Private Sub frmOptiPoli_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

  End Sub

  Private Sub frmOptiPoli_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    ' Scales the design size of 280x390 by the current autoscale dimensions over a 6x13 base. For
    ' example, 12x26 gives 560x780.
    Me.Size = New Size(CInt(280 * CurrentAutoScaleDimensions.Width / 6), CInt(390 * CurrentAutoScaleDimensions.Height / 13))

    ComboBox_1.Items.Clear()
    ComboBox_1.Items.Add(New funGene.funDeclara.vTipoDuplo(1, "Polígono envolvente convexo"))
    ComboBox_1.Items.Add(New funGene.funDeclara.vTipoDuplo(2, "Optimización de vértices"))
    ComboBox_1.Items.Add(New funGene.funDeclara.vTipoDuplo(3, "Buffer de un polígono"))
    ComboBox_1.Items.Add(New funGene.funDeclara.vTipoDuplo(4, "Edición de vértices"))

    ' Setting the index raises SelectedIndexChanged, which arranges the groups for the hull
    ' option.
    ComboBox_1.SelectedIndex = 0
    TextBox1.Text = "20"
    TextBox2.Text = "10"
    TextBox3.Text = "10"
    Label5.Text = "Pendiente máxima"

    grupo1_1.Enabled = False
    grupo1_2.Visible = False
    ' Groups 2 and 3 are placed over group 1 so they can replace it in the same spot.
    grupo1_2.Location = New System.Drawing.Point(grupo1_1.Left, grupo1_1.Top)
    grupo1_3.Visible = False
    grupo1_3.Location = New System.Drawing.Point(grupo1_1.Left, grupo1_1.Top)
  End Sub

  Private Sub optValor_0_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optValor_2.CheckedChanged, optValor_1.CheckedChanged, optValor_0.CheckedChanged
    Dim optEste As RadioButton = sender
    Dim miValor As Integer
    Label2.Text = ""
    Label4.Text = ""
    If optEste.Name = "" Then Exit Sub
    If optEste.Checked Then
      miValor = funGene.funMisce.getIndex(optEste.Name)
      ' Index 0 is the option that caps TextBox2 at 45 in TextBox2_LostFocus.
      If miValor = 0 Then
        Label5.Text = "Pendiente máxima"
      Else
        Label5.Text = "Nº máximo iteraciones"
      End If
    End If
  End Sub

  ''' <summary>
  ''' Changing the buffer side clears the vertex counts, since they described the earlier result.
  ''' </summary>
  Private Sub optValor_3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optValor_3.CheckedChanged, optValor_4.CheckedChanged
    Label2.Text = ""
    Label4.Text = ""
  End Sub

  Private Sub TextBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress, TextBox1.KeyPress, TextBox3.KeyPress
    e = limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros, "")
  End Sub

  ''' <summary>
  ''' Val reads non-numeric or empty text as 0, so blank input becomes 3. The value is kept between
  ''' 3 and 100.
  ''' </summary>
  Private Sub TextBox1_LostFocus(sender As Object, e As EventArgs) Handles TextBox1.LostFocus
    Dim miEle As TextBox = sender
    If Val(miEle.Text) < 3 Then miEle.Text = "3"
    If Val(miEle.Text) > 100 Then miEle.Text = "100"
  End Sub

  Private Sub TextBox2_LostFocus(sender As Object, e As EventArgs) Handles TextBox2.LostFocus
    Dim maxRadio As Integer
    Dim miEle As TextBox = sender
    If optValor_0.Checked Then
      maxRadio = 45
    Else
      maxRadio = 100
    End If
    If Val(miEle.Text) < 2 Then miEle.Text = "2"
    If Val(miEle.Text) > maxRadio Then miEle.Text = maxRadio
  End Sub

  Private Sub TextBox3_LostFocus(sender As Object, e As EventArgs) Handles TextBox3.LostFocus
    Dim miEle As TextBox = sender
    ' The buffer distance is kept between 1 and 1000, and empty text becomes 1.
    If Val(miEle.Text) < 1 Then miEle.Text = "1"
    If Val(miEle.Text) > 1000 Then miEle.Text = "1000"
  End Sub

End Class

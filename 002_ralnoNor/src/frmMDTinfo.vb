' Shows the value of a gridded elevation model at a typed or passed coordinate, inside one
' reusable window. Button1 loads the grid for the view's widest map rectangle and keeps that
' rectangle. After that, muestraValorMDT finds the cell holding a point and fills the three text
' boxes, and double-clicking the rectangle label sends the rectangle back to the view. Two private
' routines write XML files: one indexes the metre-unit ECW tiles found on disk, the other
' serializes a sample layer list.
Option Strict Off
Option Explicit On
Imports funGene
Imports braraZo
Imports brimeTec
Imports brimeTec.funMDT

Public Class frmMDTinfo
  ''' <summary>
  ''' Kept across calls so Instance hands back the same open window; it is replaced once that form
  ''' is disposed.
  ''' </summary>
  Private Shared ChildInstance As frmMDTinfo = Nothing
  Private _miVista As clsVista
  ''' <summary>
  ''' Grid file path, fixed in the constructor; it falls back to sMDE25 when sMDTInfo is empty.
  ''' </summary>
  Private eseMDT As String

  ''' <summary>
  ''' Stays Nothing until Button1 loads a grid, so muestraValorMDT does nothing before then.
  ''' </summary>
  Private aMDT As clsMallaSingle
  ''' <summary>
  ''' Rectangle last used to load aMDT, reused by the label double-click.
  ''' </summary>
  Private miRect As clsGeoRectangulo

  Public Sub New(ByVal oVista As clsVista)
    ' Call inherited Forms constructor first
    MyBase.New()
    _miVista = oVista

    eseMDT = IIf(sMDTInfo = "", sMDE25, sMDTInfo)
    ' Este método es necesario para el diseñador de Windows Forms.
    InitializeComponent()
  End Sub

  Public Shared Function Instance(ByVal oVista As clsVista) As frmMDTinfo
    ' A closed form is disposed, so a new one is built; a live instance keeps its original view
    ' and ignores oVista.
    If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
      ChildInstance = New frmMDTinfo(oVista)
    End If
    ChildInstance.BringToFront()
    Return ChildInstance
  End Function

  Public Sub muestraValorMDT(ByVal nXX As Single, ByVal nYY As Single)
    If Not aMDT Is Nothing Then
      Dim nFila, nColu As Integer
      Dim nCuanto As Single

      ' The row comes from Y and the column from X; the value shown is that single cell, not
      ' interpolated.
      nFila = aMDT.numFila(nYY)
      nColu = aMDT.numColu(nXX)
      nCuanto = aMDT(nFila, nColu)
      txtDatos_1.Text = nXX
      txtDatos_2.Text = nYY
      txtDatos_3.Text = nCuanto
    End If
  End Sub
  Public Sub muestraValorMDT(ByVal pPunto As PointF)
    muestraValorMDT(pPunto.X, pPunto.Y)
  End Sub
  Private Sub CtlBotonBouncingHover2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtlBotonBouncingHover2.Click
    ' The key filter turns a typed point or comma into the local decimal mark; ToNumber reads
    ' either, and gives 0 for text that does not start with a number.
    muestraValorMDT(txtDatos_1.Text.ToNumber, txtDatos_2.Text.ToNumber)
  End Sub

  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    Dim cursorActual As Cursor = Cursor.Current

    ' An empty view gives no rectangle to read, so nothing loads and aMDT keeps any earlier grid.
    If _miVista.Count > 0 Then
      miRect = _miVista.GetRecuadroMapa(funVistas.TipoRecuadroVista.Maximo)
      Cursor.Current = Cursors.WaitCursor
      ' The formats group thousands and drop decimals, e.g. an xMin of 727221.4 shows as 727,221
      ' with the local separator.
      Label5.Text = "Min: " + Format$(miRect.xMin, "###,###") + " - " + Format$(miRect.yMin, "#,###,###") + Space(5) + "Max: " + Format$(miRect.xMax, "###,###") + " - " + Format$(miRect.yMax, "#,###,###")
      aMDT = lecturaDatosBinaria(eseMDT, miRect, 0, 0)
      Cursor.Current = cursorActual
    End If
  End Sub

  Private Sub frmMDTinfo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
  End Sub

  Private Sub frmMDTinfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
  End Sub

  Private Sub Label5_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label5.DoubleClick
    ' Before Button1 has run there is no rectangle to send.
    If Not miRect Is Nothing Then
      _miVista.SetRecuadroMapa(miRect, True, True, True, False)
    End If
  End Sub

  Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_1.KeyPress, txtDatos_2.KeyPress
    e = limitaTeclas(sender, e, funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal_menos, "")
  End Sub

  Private Sub chapuzaECW()
    Dim vinfoECW As brimeTec.funECW.ECWInfo
    Dim eseArchivo As clsArchivo
    Dim nnX, nnY, nAlto, nAncho As Integer
    Dim xxMin, yyMin, xxMax, yyMax, pX, pY As Single
    Dim eseArchivoXML As String = "D:\Indice.xml"
    Dim s As System.IO.StreamWriter
    Dim nIndice As Integer
    Dim sTexto2 As String
    Dim sPosi, sPosi2 As String
    s = New System.IO.StreamWriter(eseArchivoXML, False, System.Text.Encoding.Default)
    nIndice = 0
    s.WriteLine(Space(2) + "<MisCapas>")
    ' Tile names are a three-digit X then a three-digit Y, e.g. nnX 7 and nnY 12 give 007012.ecw.
    For nnX = 1 To 29
      For nnY = 1 To 60
        sPosi = "00" + nnX.ToString
        sPosi2 = sPosi.Substring(sPosi.Length - 3, 3)
        sPosi = "00" + nnY.ToString
        sPosi = sPosi.Substring(sPosi.Length - 3, 3)
        sPosi2 = "E:\DATOS\OrtoImagenes\ECW\" + sPosi2 + sPosi + ".ecw"
        ' Dir returns the bare file name when the tile exists and an empty string otherwise, so
        ' missing tiles are skipped.
        sTexto2 = Dir(sPosi2)
        If sTexto2 <> "" Then
          eseArchivo = New clsArchivo("E:\DATOS\OrtoImagenes\ECW\" + sTexto2, "", "", "")
          If brimeTec.funECW.LoadInfoECW(eseArchivo.NombreCompleto, vinfoECW) Then
            ' Only tiles in metres are indexed, and nIndice counts just these, so the IDs run 1,
            ' 2, 3 with no gaps.
            If vinfoECW.unidad = brimeTec.funECW.UnidadesLongitud.Metros Then
              nIndice = nIndice + 1
              nAlto = vinfoECW.alto
              nAncho = vinfoECW.ancho
              pX = vinfoECW.pasoX
              pY = vinfoECW.pasoY
              xxMin = vinfoECW.xMin
              yyMin = vinfoECW.yMin
              ' The far corner is the origin plus the pixel count times the cell size, e.g. xMin
              ' 1000 with 500 columns of 0.5 gives 1250.
              xxMax = xxMin + nAncho * pX
              yyMax = yyMin + nAlto * pY
              s.WriteLine(Space(4) + "<Capa>")
              s.WriteLine(Space(6) + "<ID>" + CStr(nIndice) + "</ID>")
              s.WriteLine(Space(6) + "<Nombre>" + sTexto2 + "</Nombre>")
              s.WriteLine(Space(6) + "<Visible>" + (True).ToString.ToLower() + "</Visible>")

              s.WriteLine(Space(6) + "<xMin>" + System.Math.Ceiling(xxMin).ToString() + "</xMin>")
              s.WriteLine(Space(6) + "<yMin>" + Math.Ceiling(yyMax).ToString() + "</yMin>")

              s.WriteLine(Space(6) + "<xMax>" + Math.Floor(xxMax).ToString() + "</xMax>")
              s.WriteLine(Space(6) + "<yMax>" + Math.Floor(yyMin).ToString() + "</yMax>")
              s.WriteLine(Space(4) + "</Capa>")
            End If
          End If
        End If
      Next nnY
    Next nnX
    s.WriteLine(Space(2) + "</MisCapas>")
    s.Close()
  End Sub

  Private Sub creaCapaDir()
    Dim eseArchivoXML As String = "D:\ejemplo.xml"

    Dim eseArchivoXMLstream As IO.FileStream
    ' FileMode.Create overwrites any existing file at this path.
    eseArchivoXMLstream = New IO.FileStream(eseArchivoXML, IO.FileMode.Create)
    Dim eseCapa As New clsCapaDir()
    Dim eseCapaInfo As New InfoElementoConNombre()
    ' The serializer is bound to clsCapaDir, the runtime type of eseCapa.
    Dim s As New Xml.Serialization.XmlSerializer(eseCapa.GetType())
    eseCapa.Nombre = "Nueva capa"
    eseCapaInfo.IDE = 1
    eseCapaInfo.Nombre = "capa 1"
    eseCapaInfo.Visible = True
    eseCapaInfo.xMin = 727221.4
    eseCapaInfo.yMin = 4303421
    eseCapaInfo.xMax = 731346.4
    eseCapaInfo.yMax = 727221.4
    eseCapa.miRelacionCapas.Add(eseCapaInfo)
    eseCapaInfo.IDE = 2
    eseCapaInfo.Nombre = "capa 2"
    eseCapaInfo.Visible = True
    eseCapaInfo.xMin = 727221.4
    eseCapaInfo.yMin = 4303421
    eseCapaInfo.xMax = 731346.4
    eseCapaInfo.yMax = 727221.4
    eseCapa.miRelacionCapas.Add(eseCapaInfo)
    s.Serialize(eseArchivoXMLstream, eseCapa)
    eseArchivoXMLstream.Close()
  End Sub
End Class

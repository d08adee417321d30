Imports System.Windows.Forms
Imports funHidro
' Forms are built on one thread at a time: Mono's WinForms fails natively when two test classes build them at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class TramasTests
    ' Runs a form job and gives back the messages of the exceptions its events raised.
    Private Function erroresDe(ByVal trabajo As Action) As List(Of String)
        Dim errores As New List(Of String)
        Dim anota As Threading.ThreadExceptionEventHandler = Sub(o, e) errores.Add(e.Exception.Message)
        AddHandler Application.ThreadException, anota
        Try
            trabajo()
            Application.DoEvents()
        Finally
            RemoveHandler Application.ThreadException, anota
        End Try
        Return errores
    End Function

    ' Whether a pattern thumbnail has anything drawn down its middle (its ground is transparent).
    Private Function pintada(ByVal pic As Control) As Boolean
        Dim bmp = CType(pic.BackgroundImage, Drawing.Bitmap)
        Return Enumerable.Range(0, bmp.Height).Any(Function(y) bmp.GetPixel(bmp.Width \ 2, y).A > 0)
    End Function

    ' The pattern catalogue lists the pattern given, drawn, its name under the kind in the tool tip
    ' (a tool tip colour Mono admits); the pattern editor opens on the given pattern: its layer
    ' drawn, colour, offset (200/15) and kind, and the size bar at its least value for a cell
    ' (15/15 = 1) under it.
    <Fact>
    Public Sub CatalogoYEditorDeTramasMuestranLaTrama()
        Dim lista As New List(Of funGDI.clsSimbolo) From {New funGDI.clsSimbolo(1) With {.Trama = "a101012000200", .sDescri = "Calizas"}}
        Dim catalogo = frmCatalogoTramas.Instance(lista, 1)
        Assert.Empty(erroresDe(Sub() catalogo.Show()))
        Dim pic = Assert.Single(catalogo.Controls.Find("panCen", True)(0).Controls.OfType(Of PictureBox))
        Dim tip = CType(GetType(frmCatalogoTramas).GetField("elToolTip", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(catalogo), ToolTip)
        Assert.Equal("Calizas", tip.GetToolTip(pic))
        Assert.Equal("Tipo de trama", tip.ToolTipTitle)
        Assert.True(pintada(pic))
        catalogo.Dispose()
        Dim editor = frmDibujoTrama.Instance(New clsTrama(1, "a101010150200"))
        Assert.Empty(erroresDe(Sub() editor.Show()))
        Dim control = Function(nombre As String) editor.Controls.Find(nombre, True)(0)
        Assert.Equal("Azul", control("cmbDatos_2").Text)
        Assert.Equal(13, CType(control("HScrollBar_1"), ScrollBar).Value)
        Assert.Equal(4, CType(control("VScrollBar_1"), ScrollBar).Value)
        Assert.True(CType(control("optTipoTrama_1"), RadioButton).Checked)
        Assert.True(pintada(control("picTrama_1")) And Not pintada(control("picTrama_2")))
        editor.Dispose()
    End Sub

    ' Two catalogue layers with no offset (Arenas and Arcilla) drawn in turn: the drawing ends
    ' and reaches the foot of the area.
    <Fact>
    Public Sub DibuTramaAlternanteSinDesplazamientoLlegaAlPie()
        Dim oTrama As New clsTrama(1, "b122011500000123011500000")
        Dim bmp As New Drawing.Bitmap(120, 90)
        Dim hilo As New Threading.Thread(Sub() funTramas.dibuTrama(Drawing.Graphics.FromImage(bmp), 0, 0, 120, 90, oTrama)) With {.IsBackground = True}
        hilo.Start()
        Assert.True(hilo.Join(10000))
        Assert.Contains(Enumerable.Range(0, 120), Function(x) bmp.GetPixel(x, 80).A > 0)
    End Sub
End Class

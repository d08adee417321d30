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

    ' The pattern catalogue and the pattern editor load: a tool tip colour Mono admits, and a
    ' pattern whose cell (15/15 = 1) is under the size bar's least value.
    <Fact>
    Public Sub CatalogoYEditorDeTramasCargan()
        Dim lista As New List(Of funGDI.clsSimbolo) From {New funGDI.clsSimbolo(1) With {.Trama = "a101012000200", .sDescri = "Calizas"}}
        Assert.Empty(erroresDe(Sub() frmCatalogoTramas.Instance(lista, 1).Show()))
        frmCatalogoTramas.Instance(lista, 1).Dispose()
        Assert.Empty(erroresDe(Sub() frmDibujoTrama.Instance(New clsTrama(1, "a101010150200")).Show()))
        frmDibujoTrama.Instance(Nothing).Dispose()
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

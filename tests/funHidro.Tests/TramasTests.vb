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

    ' A part cut from the editor's first slot can be pasted back into the slot it left empty.
    <Fact>
    Public Sub EditorPegaEnLaParteVacia()
        Using editor As New frmDibujoTrama(New clsTrama(1, "a101010150200"))
            editor.Show()
            Application.DoEvents()
            Dim pic = editor.Controls.Find("picTrama_1", True)(0)
            Dim menu = pic.ContextMenuStrip
            ' The menu opens as a right-click opens it: the picture gets WM_CONTEXTMENU.
            Dim abre = Sub() GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pic, {Message.Create(pic.Handle, &H7B, pic.Handle, IntPtr.Zero)})
            abre()
            menu.Items("mnuPop_1").PerformClick()
            menu.Close()
            Assert.False(pintada(pic))
            abre()
            Assert.True(menu.Items("mnuPop_3").Enabled)
            menu.Items("mnuPop_3").PerformClick()
            menu.Close()
            Assert.True(pintada(pic))
        End Using
    End Sub

    ' A colour changed and then Cancelar asks whether to keep the change; "Yes" keeps it: the
    ' editor ends with OK, the pattern holds the new colour and the close is told once.
    <Fact>
    Public Sub EditorCanceladoConCambiosLosGuardaSiSeAcepta()
        Dim trama As New clsTrama(1, "a101010150200")
        Dim preguntas As New List(Of String)
        Dim cierres As Integer = 0
        Using editor As New frmDibujoTrama(trama),
              responde As New Timer With {.Interval = 200, .Enabled = True}
            AddHandler responde.Tick, Sub()
                                          For Each d In Application.OpenForms.Cast(Of Form).Where(Function(m) m.GetType.Name = "MessageBoxForm").ToList()
                                              preguntas.Add(d.Text)
                                              d.Controls.OfType(Of Button).First.PerformClick() ' Yes
                                          Next
                                      End Sub
            AddHandler editor.QueMeCierro, Sub() cierres += 1
            editor.Show()
            Application.DoEvents()
            CType(editor.Controls.Find("cmbDatos_2", True)(0), ComboBox).SelectedIndex = 4
            CType(editor.Controls.Find("btnAceptar_0", True)(0), Button).PerformClick()
            Assert.Single(preguntas)
            Assert.Equal(DialogResult.OK, editor.DialogResult)
            Assert.Equal("a10104", trama.CadenaTrama.Substring(0, 6))
            Assert.Equal(1, cierres)
        End Using
    End Sub
End Class

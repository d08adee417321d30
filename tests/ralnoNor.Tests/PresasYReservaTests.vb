Imports System.Drawing
Imports System.Reflection
Imports ralnoNor
Imports System.Windows.Forms

' Forms are built on one thread at a time: Mono's WinForms fails natively when two test classes build them at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class PresasYReservaTests

    Private Shared Function Cuadrado(x1 As Single, y1 As Single, x2 As Single, y2 As Single) As brimeTec.clsShapePoligono
        Return brimeTec.funShapes.creaPoligono(1, New PointF() {New PointF(x1, y1), New PointF(x1, y2), New PointF(x2, y2), New PointF(x2, y1), New PointF(x1, y1)})
    End Function

    ' Kriging of piezometric points over the aquifer outline: cells inside get estimates within
    ' the data range, cells outside the no-data value.
    <Fact>
    Public Sub AsistenteReservaKrigeaDentroDelContorno()
        Dim p As New Points3D
        p.addpoint(37, 61, 100) : p.addpoint(981, 13, 110) : p.addpoint(22, 947, 120)
        p.addpoint(963, 991, 130) : p.addpoint(488, 529, 115)
        Using f As New AsistenteReserva1(p, Cuadrado(0, 0, 1000, 1000))
            Dim m = f.krigea(100)
            Dim dentro = 0
            For i = 1 To m.Filas
                For j = 1 To m.Colus
                    Dim v = m.valor(i, j)
                    If v <> -9999 Then
                        dentro += 1
                        Assert.InRange(v, 95.0F, 135.0F)
                    End If
                Next
            Next
            Assert.True(dentro > m.Filas * m.Colus \ 2)
            ' The reserve above the floor grows with sy.
            Dim s, e As Single
            Dim r = Estima_Reserva.reservatotal2(m, 100, 90, 0.1, s, e)
            Assert.Equal(r * 2, Estima_Reserva.reservatotal2(m, 100, 90, 0.2, s, e), 0)
        End Using
    End Sub

    ' Stations on the plane z = 100 + 0.02x + 0.01y, two of them (700,280 and 300,720) exactly as
    ' far from the cell at (500,500): both take a slot, and the cell gets the plane's 115 m.
    <Fact>
    Public Sub AsistenteReservaKrigeaConEstacionesEquidistantes()
        Dim p As New Points3D
        For Each xy In {(37, 61), (963, 991), (700, 280), (300, 720)}
            p.addpoint(xy.Item1, xy.Item2, 100 + 0.02F * xy.Item1 + 0.01F * xy.Item2)
        Next
        Using f As New AsistenteReserva1(p, Cuadrado(0, 0, 1000, 1000))
            Dim m = f.krigea(100)
            Assert.Equal(115, m.valor(m.numFila(500), m.numColu(500)), 1)
        End Using
    End Sub

    ' The wizard's first step leads by default to the analytic reserve form.
    <Fact>
    Public Sub AsistenteCurvaLlenadoLlevaALaReservaAnalitica()
        Dim acu As New funDeclara.codigoConNombre With {.codigo = "A1", .nombre = "Prueba"}
        Using f As New AsistenteCurvaLlenado1("A1", #1/1/2001#, #12/31/2001#, Cuadrado(0, 0, 1000, 1000), acu)
            Using g = f.siguientePaso()
                Assert.IsType(Of ReservaAnaliticaForm)(g)
            End Using
        End Using
    End Sub

    ' The aquifer list of the reserves' evolution: "select all" and Aceptar hand back every aquifer's row.
    <Fact>
    Public Sub ListaAcuiferosDevuelveLosMarcados()
        Dim tabla As New System.Data.DataTable
        tabla.Columns.Add("C_ACU") : tabla.Columns.Add("ACUIFERO")
        tabla.Rows.Add("A1", "Vega") : tabla.Rows.Add("A2", "Sierra")
        Using f As New frmListaAcuiferos("Lista", tabla)
            f.Show()
            CType(f.Controls.Find("btnSel_1", True)(0), Button).PerformClick()
            CType(f.Controls.Find("BAceptar_1", True)(0), Button).PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.Equal({"A1", "A2"}, f.LaLista.Cast(Of System.Data.DataRow).Select(Function(r) CStr(r("C_ACU"))))
        End Using
    End Sub

    ' A dam across a straight valley (bottom at x = 500 falling southwards, sides 2 m per cell):
    ' crest at ground + height, closing chord across the valley, reservoir upstream below the crest.
    <Fact>
    Public Sub PresaEnUnValleRecto()
        Dim mdt As New brimeTec.clsMallaSingle(0, 0, 1000, 1000, 25, 25, -9999, True)
        Dim ori As New brimeTec.clsMallaSingle(0, 0, 1000, 1000, 25, 25, 0, True)
        For i = 1 To mdt.Filas
            For j = 1 To mdt.Colus
                mdt.valor(i, j) = 100 + 2 * Math.Abs(j - 21) + 0.5F * i
                ori.valor(i, j) = If(j < 21, 1, If(j > 21, 5, 3))
            Next
        Next
        Dim t = GetType(funPresas), fl = BindingFlags.NonPublic Or BindingFlags.Static
        t.GetField("aMDT", fl).SetValue(Nothing, mdt)
        t.GetField("aORI", fl).SetValue(Nothing, ori)
        t.GetField("aBOOL", fl).SetValue(Nothing, New brimeTec.clsMallaBool(0, 0, 1000, 1000, 25, 25, True))
        Dim p As vPresa = funPresas.calculaPresa(500, 250, 4)
        Assert.True(p.bPosible)
        Assert.Equal(109.5F, p.nCota)
        Assert.InRange(p.nAncho, 50.0F, 125.0F)
        Assert.True(p.puntoIzda.Y < 300 And p.puntoDcha.Y < 300)
        Assert.InRange(p.nSuperficie, 625.0F * 5, 625.0F * 40)
        Assert.True(p.nVolumen > 0 And p.nAltuMed > 0 And p.nAltuMed < 4)
    End Sub

    ' A topographic profile that starts 300 m west of the grid: the points dropped outside keep
    ' their distance, so the grid's east edge (x = 1000) plots at 1300.
    <Fact>
    Public Sub PerfilTopograficoDesdeFueraDeLaMalla()
        Dim mdt As New brimeTec.clsMallaSingle(0, 0, 1000, 1000, 100, 100, -9999, True)
        mdt.iniMatriz(100)
        Dim s = funRejillas.perfilTopoComoSerie(mdt, -300, 500, 1000, 500, 0, False)
        Dim fin = s.valor(s.NumeroDatos)
        Assert.Equal(1300.0F, fin.X, 1)
        Assert.Equal(100.0F, fin.Y)
    End Sub

    ' Relation of a grid block to a basin: outside, inside, crossing.
    <Fact>
    Public Sub RelacionBloqueDeMallaConCuenca()
        Dim m = GetType(funPresas).GetMethod("relacionCuadradoMallaPoligono", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim cuenca = Cuadrado(0, 0, 1000, 1000)
        Dim rel = Function(i As Integer, j As Integer) CInt(m.Invoke(Nothing, New Object() {4, i, j, 0.0, 0.0, 2000.0, 2000.0, 25.0, cuenca}))
        Assert.Equal(1, rel(20, 20))     ' block 450..525 inside
        Assert.Equal(-1, rel(70, 70))    ' block 1700..1775 apart
        Assert.Equal(0, rel(40, 20))     ' block straddles y = 1000
    End Sub

    ' The filling-curve wizard's analytic step: "Graficamos" opens the curve table it computed
    ' (levels 100 to 110 every 2 m), and that table, given to the curve-use window, shows its
    ' columns.
    <Fact>
    Public Sub CurvaAnaliticaSeMuestraYSeUsa()
        Dim poli = brimeTec.funShapes.creaPoligono(1, New PointF() {New PointF(0, 0), New PointF(0, 2000), New PointF(2000, 2000), New PointF(2000, 0), New PointF(0, 0)})
        Dim acu As New funDeclara.codigoConNombre With {.codigo = "A1", .nombre = "Acuífero de prueba"}
        Using f As New ReservaAnaliticaForm("A1", #1/1/2000#, #12/31/2000#, poli, acu)
            f.Show()
            f.hmNumericUpDown9.Value = 100 : f.htNumericUpDown10.Value = 110 : f.ihNumericUpDown8.Value = 2
            f.Button1.PerformClick()
            Application.DoEvents()
            Dim tablaForm = Application.OpenForms.OfType(Of TablaCurvaLlenadoManualForm).Single
            Dim tabla = CType(tablaForm.DataGridView1.DataSource, DataView).Table
            Assert.Equal(New Single() {100, 102, 104, 106, 108, 110}, tabla.Rows.Cast(Of DataRow).Select(Function(r) CSng(r(1))).ToArray)
            tablaForm.Close()
            Using uso As New frmUsoCurvaLlenado(tabla.Copy)
                uso.Show()
                Application.DoEvents()
                Dim grid = CType(uso.Controls.Find("DataGridView1", True)(0), DataGridView)
                Assert.Equal({"Reserva(hm³)", "Cota(msnm)"}, grid.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.DataPropertyName).ToArray)
                Assert.Equal(6, grid.Rows.Count)
            End Using
        End Using
    End Sub

    ' The kriged reserve wizard with the aquifer floor at 50 m and the exploitation limit left at
    ' 0 (method 2, sy): Calcular gives a useful reserve no larger than the total one.
    <Fact>
    Public Sub ReservaUtilNoSuperaLaTotal()
        Dim p As New Points3D
        p.addpoint(37, 61, 100) : p.addpoint(981, 13, 110) : p.addpoint(22, 947, 120)
        p.addpoint(963, 991, 130) : p.addpoint(488, 529, 115)
        Dim contorno = brimeTec.funShapes.creaPoligono(1, New PointF() {New PointF(0, 0), New PointF(0, 1000), New PointF(1000, 1000), New PointF(1000, 0), New PointF(0, 0)})
        Using f As New AsistenteReserva1(p, contorno)
            f.Show()
            Dim numeros = f.Controls.OfType(Of NumericUpDown).ToList
            numeros(0).Value = 100 ' paso de la malla
            numeros(1).Value = 50 ' cota del muro
            numeros(5).Value = 0 ' nivel límite de explotación
            f.Controls.OfType(Of Button).First(Function(b) b.Text = "Calcular").PerformClick()
            Dim reserva = Function(sRotulo As String) CDbl(f.Controls.OfType(Of TextBox).First.Lines.First(Function(l) l.StartsWith(sRotulo)).Split(":"c)(1).Replace("hm³", ""))
            Assert.True(reserva("Reserva total") > 0)
            Assert.InRange(reserva("Reserva útil"), 0, reserva("Reserva total"))
        End Using
    End Sub

    ' Frustum between end areas sm (at hm) and st (at ht), scaled by the storage coefficient S.
    <Fact>
    Public Sub ReservaAnaliticaEsTroncoDeConoEscalado()
        ' Top of the range: VAL = st, so the volume is S/3*(sm+st+sqrt(sm*st))*(ht-hm).
        Dim r As Single = matematica.reservanalitica(110, 400, 100, 0.5, 100, 110, 0.1)
        Assert.Equal(CSng(0.1 / 3 * (100 + 400 + 200) * 10), r, 2)
        ' Bottom of the range holds nothing.
        Assert.Equal(0.0F, matematica.reservanalitica(100, 400, 100, 0.5, 100, 110, 0.1), 4)
    End Sub

    <Fact>
    Public Sub CurvaCaracteristicaAjustaExponente()
        ' Y = 2 + 3*X^2 sampled at X = 1..6 (arrays read from index 1).
        Dim x() As Single = {0, 1, 2, 3, 4, 5, 6}
        Dim y(6) As Single
        For i = 1 To 6 : y(i) = 2 + 3 * x(i) ^ 2 : Next
        Dim a, b, n As Single
        matematica.CurvaCaracteristica(x, y, 6, a, b, n, False)
        Assert.Equal(2.0F, n, 2)
        Assert.Equal(3.0F, b, 1)
        Assert.Equal(2.0F, a, 0)
        ' With the exponent locked only A and B are fitted.
        n = 1
        matematica.CurvaCaracteristica(x, y, 6, a, b, n, True)
        Assert.Equal(1.0F, n)
        Assert.Equal(21.0F, b, 1)
    End Sub

    <Fact>
    Public Sub CurvaLlenadoGuardaIntervalosYPiezometria()
        Dim c As New CurvaLlenado()
        c.añadir_intervalo_reserva(#1/1/2001#, #12/31/2001#, 3, 12.5F)
        c.añadir_intervalo_reserva(#1/1/2002#, #12/31/2002#, 4, 13.5F)
        c.nueva_columna("P1")
        Assert.Equal(5, c.Last_column_index())
        ' The value lands left of the flag column, only in the row of matching years.
        c.inserta_elemento_piezometria(431.2F, 5, 2002, 2002)
        Assert.Equal(431.2F, CSng(c.tablacurvallenado.Rows(1)(4)))
        Assert.True(CBool(c.tablacurvallenado.Rows(1)(5)))
        Assert.True(IsDBNull(c.tablacurvallenado.Rows(0)(4)))
        Assert.Equal(12.5F, CSng(c.tablacurvallenado.Rows(0)(3)))
    End Sub
End Class

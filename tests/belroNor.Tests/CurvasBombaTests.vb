Imports System.Drawing
Imports System.Windows.Forms
Imports belroNor

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class CurvasBombaTests
    Private Shared Function Lista(ParamArray puntos As PointF()()) As clsListadoCurvas
        Dim l As New clsListadoCurvas
        For n As Integer = 0 To puntos.Length - 1
            Dim c As New clsCurvaBomba With {.Nombre = "B" & (n + 1)}
            For Each p In puntos(n) : c.add(p) : Next
            l.addCurva(c)
        Next
        Return l
    End Function

    Private Shared Function Ctl(Of T As Control)(f As Form, nombre As String) As T
        Return CType(f.Controls.Find(nombre, True)(0), T)
    End Function

    ' Modifying the pump the caller names shows its points in the grid, and a point inserted
    ' from the grid's menu lands before the current row, with H = 0.
    <Fact>
    Public Sub ModificarLaBombaMuestraSusPuntos()
        Dim libres = {New PointF(0, 80), New PointF(20, 70), New PointF(40, 50), New PointF(60, 20)}
        Using f As New frmCurvasBomba(1, Lista(libres), 1)
            f.Show()
            Application.DoEvents()
            f.btnAcc_12.PerformClick()
            Dim puntos = Ctl(Of DataGridView)(f, "DataGridView_2")
            puntos.CurrentCell = puntos.Rows(2).Cells("Q")
            puntos.ContextMenuStrip.Items("mnuPopInc_1").PerformClick()
            Application.DoEvents()
            Dim h = puntos.Rows.Cast(Of DataGridViewRow).Select(Function(r) CSng(r.Cells("H").Value)).ToArray()
            Assert.Equal({80.0F, 70.0F, 0.0F, 50.0F, 20.0F}, h)
            f.Close()
        End Using
    End Sub

    ' The editor fits a 1000 x 700 area and every control it shows lies inside its container.
    <Fact>
    Public Sub ElEditorCabeYSusControlesSeVen()
        Using f As New frmCurvasBomba(11, Lista({New PointF(36, 30)}), 1)
            f.Show()
            Application.DoEvents()
            Assert.True(f.ClientSize.Width <= 1000 AndAlso f.ClientSize.Height <= 700)
            Dim fuera As New List(Of String)
            Dim revisa As Action(Of Control) = Sub(padre)
                                                   For Each c As Control In padre.Controls
                                                       If c.Visible AndAlso Not padre.ClientRectangle.Contains(c.Bounds) Then fuera.Add(c.Name)
                                                       revisa(c)
                                                   Next
                                               End Sub
            revisa(f)
            Assert.Empty(fuera)
            f.Close()
        End Using
    End Sub

    ' The pump-curve editor loads whole: its curve grid lists the curves it was given, and no
    ' blank row (one Mono adds while the view admits new rows) breaks its Load.
    <Fact>
    Public Sub CurvasBombaMuestraSusCurvas()
        Dim lista As New clsListadoCurvas
        Dim c As New clsCurvaBomba With {.Nombre = "B1"}
        c.add(New PointF(36, 30))
        lista.addCurva(c)
        Dim errores As New List(Of String)
        Dim anota As Threading.ThreadExceptionEventHandler = Sub(o, e) errores.Add(e.Exception.Message)
        AddHandler Application.ThreadException, anota
        Try
            Using f As New frmCurvasBomba(1, lista, 1)
                f.Show()
                Application.DoEvents()
                Assert.Empty(errores)
                Dim grid = CType(GetType(frmCurvasBomba).GetProperty("DataGridView_1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), DataGridView)
                Assert.Contains("B1", grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(If(IsDBNull(r.Cells("Nombre").Value), "", r.Cells("Nombre").Value))))
                f.Close()
            End Using
        Finally
            RemoveHandler Application.ThreadException, anota
        End Try
    End Sub

    ' One design point: the head curve H = H0 + K·Q^M passes through it, starts at 1.33 times its
    ' head and reaches 0 at twice its flow.
    <Fact>
    Public Sub CurvaCaracteristicaDesdeUnPunto()
        Dim c As New clsCurvaBomba
        c.add(New PointF(36, 30))
        calculaCurvaCaracteristicaBomba(c)
        Dim H = Function(q As Double) c.misVaris(1) + c.misVaris(2) * q ^ c.misVaris(3)
        Assert.Equal(39.9, c.misVaris(1), 6)
        Assert.Equal(30, H(0.01), 4)
        Assert.Equal(0, H(0.02), 4)
    End Sub

    ' Two points give the efficiency parabola through the origin; other counts give zeros.
    <Fact>
    Public Sub CurvaRendimiento()
        Dim c As New clsCurvaBomba
        c.add(New PointF(10, 50))
        c.add(New PointF(20, 80))
        calculaCurvaRendimientoBomba(c)
        Assert.Equal(-0.1, c.misVaris(1), 6)
        Assert.Equal(6, c.misVaris(2), 6)
        c.add(New PointF(30, 90))
        calculaCurvaRendimientoBomba(c)
        Assert.Equal(0, c.misVaris(1))
    End Sub

    ' A curve list goes to XML and back; curves are renumbered 1..n as they are read.
    <Fact>
    Public Sub ListadoCurvasXML()
        Dim lista As New clsListadoCurvas With {.Nombre = "Bombas"}
        For Each nom In {"B", "A"}
            Dim c As New clsCurvaBomba With {.Nombre = nom, .Tipo = clsCurvaBomba.Tipo_Curva_Bomba.Caracteristica}
            c.add(New PointF(10, 40)) : c.add(New PointF(20, 30))
            lista.addCurva(c)
        Next
        Dim sw As New IO.StringWriter
        Dim w As New Xml.XmlTextWriter(sw)
        w.WriteStartElement("raiz")
        Assert.True(lista.SerializaXML(w))
        w.WriteEndElement() : w.Flush()
        Dim doc As New Xml.XmlDocument
        doc.LoadXml(sw.ToString)
        Dim leida As New clsListadoCurvas
        Assert.True(leida.DeSerializaXML(0, "/raiz/", doc))
        Assert.Equal("Bombas", leida.Nombre)
        Assert.Equal({"B", "A"}, leida.LasCurvas.Select(Function(x) x.Nombre).ToArray)
        Assert.Equal(2, leida.LasCurvas(1).IDE)
        Assert.Equal(2, leida.LasCurvas(1).count)
        Assert.Equal(clsCurvaBomba.Tipo_Curva_Bomba.Caracteristica, leida.LasCurvas(0).Tipo)
        leida.reordenaCurvasNombre()
        Assert.Equal("A", leida.LasCurvas(0).Nombre)
        Assert.Equal(1, leida.LasCurvas(0).IDE)
    End Sub
End Class

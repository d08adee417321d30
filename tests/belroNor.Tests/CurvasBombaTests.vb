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
End Class

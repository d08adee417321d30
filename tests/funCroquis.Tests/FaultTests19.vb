Imports System.Windows.Forms
Imports funCroquis

Public Class FaultTests19
    Private Shared Function proyecto() As clsProyectoCroquis
        Return New clsProyectoCroquis(GetType(FaultTests19).Assembly, New funGene.clsArchivo, New funGene.clsArchivo)
    End Function

    ' Runs a form job and gives back the messages of the exceptions its events raised.
    Private Shared Function erroresDe(ByVal trabajo As Action) As List(Of String)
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

    ' The sketch selector (hidden ID column at its least width), the sketch window (tool tip
    ' colour Mono admits) load without error, and a water point's first page (form colour) is built.
    <Fact>
    Public Sub FormulariosDeCroquisYPuntoCargan()
        Dim p = proyecto()
        Assert.Empty(erroresDe(Sub() frmSelecCroquis.Instance(p).Show()))
        frmSelecCroquis.Instance(p).Dispose()
        Dim pozo As New clsPozoCroquis(p)
        Assert.Empty(erroresDe(Sub() frmPintaCroquis.Instance(p, pozo).Show()))
        frmPintaCroquis.Instance(p, pozo).Dispose()
        ' Built as frmDatosPunto builds it (the page is Friend); frmDatosPunto itself, shown, overflows Mono's stack.
        Dim tPagina = GetType(funHidro.frmDatosPunto).Assembly.GetType("funHidro.frmDatosPunto_1")
        Using f = CType(Activator.CreateInstance(tPagina, New Object() {Nothing, 1, New Drawing.Point(0, 0), p, True, False}), Form)
            Assert.Equal(Drawing.SystemColors.Control, f.BackColor)
        End Using
    End Sub
End Class

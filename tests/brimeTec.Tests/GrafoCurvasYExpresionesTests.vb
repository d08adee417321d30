Imports brimeTec
Imports brimeTec.funGrafos
Imports System.Drawing
Imports System.Reflection
Imports System.Threading.Tasks

Public Class GrafoCurvasYExpresionesTests
    ' Calls a private routine of a graph module; a routine that never returns fails the test.
    Private Shared Function Llama(modulo As Type, nombre As String, ParamArray args() As Object) As Object
        Dim metodo = modulo.GetMethod(nombre, BindingFlags.NonPublic Or BindingFlags.Static)
        Dim t = Task.Run(Function() metodo.Invoke(Nothing, args))
        Assert.True(t.Wait(10000), nombre & " does not return")
        Return t.Result
    End Function

    ' A dam whose level-volume table runs from 100 m (0) to 120 m (20): at the top level the
    ' volume is the top volume, and the top volume gives back the top level.
    <Fact>
    Public Sub DamTableTopLevelAndVolumeAreReadBack()
        Dim presa As New clsGrafoEleNodo(TipoNodos.Presa)
        presa.Variable(0) = 2
        presa.EstosSonMisValores = New List(Of PointF) From {New PointF(100, 0), New PointF(110, 5), New PointF(120, 20)}
        Assert.Equal(20.0, CDbl(Llama(GetType(funGrafoEco), "VOLUMEN", presa, 120.0, 100.0)), 6)
        Assert.Equal(120.0, CDbl(Llama(GetType(funGrafoEco), "COTA", presa, 20.0, 100.0)), 6)
    End Sub

    ' Three start conditions in brackets joined by "o", then "y" a fourth; and the default
    ' expression that the run writes for three conditions without one, "1 y 2 y 3".
    <Fact>
    Public Sub ConditionExpressionsAreEvaluated()
        Assert.True(CBool(Llama(GetType(funGrafoMuni), "BoolAnal", "(1o2o3)y4", New Boolean() {False, False, False, True, True})))
        Assert.False(CBool(Llama(GetType(funGrafoMuni), "BoolAnal", "1 y 2 y 3", New Boolean() {False, True, False, True})))
    End Sub

    ' The output step of a run (SALIDA), on an empty graph and a year of daily steps, gives back
    ' the run's output with its tabs named.
    <Fact>
    Public Sub OutputStepReturnsTheNamedTabs()
        GetType(funGrafoMuni).GetField("_miGrafo", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, New clsCapaGrafo())
        Dim salida = CType(Llama(GetType(funGrafoMuni), "SALIDA", New Double(0, 366) {}, New Single(0, 366) {}, New Integer(0) {}, New Single(0, 366) {},
                                 New Double(0, 366) {}, New Double(0, 366) {}, New Single(0, 366) {}, New Single(0, 366) {}, 1440, Nothing), clsGrafoSalida)
        Assert.Equal("Resumen Mensual", salida.misPestas(CInt(enuPestas.ResultadosMensuales)))
    End Sub
End Class

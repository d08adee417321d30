Imports System.Windows.Forms
Imports brimeTec
Imports brimeTec.funGrafos

Public Class frmCurvaLlenadoGrafoTests
    ' A changed equation, then Cancelar answered "Yes, save the changes": the dialog ends with
    ' OK, so its caller keeps the curve.
    <Fact>
    Public Sub CancelAnsweredYesToSaveEndsWithOk()
        Dim grafo As New clsCapaGrafo("Cuenca")
        Dim nodo As New clsGrafoEleNodo(TipoNodos.Presa)
        grafo.Add(nodo, False)
        Using frm As New frmCurvaLlenadoGrafo(grafo, nodo, False)
            Dim pulsa = Sub(sNombre As String) CType(frm.Controls.Find(sNombre, True)(0), Button).PerformClick()
            AddHandler frm.Shown, Sub()
                                      CType(frm.Controls.Find("optCurva_1", True)(0), RadioButton).Checked = True
                                      pulsa("btnArriba_0")
                                      pulsa("btnAceptar_0")
                                  End Sub
            Dim resultado As DialogResult
            ProyectoTests.Avisos(Sub() resultado = frm.ShowDialog(), "Yes")
            Assert.Equal(DialogResult.OK, resultado)
            Assert.Equal(110, frm.A)
        End Using
    End Sub
End Class

Imports funPibe

Public Class FormulariosTests
    <Fact>
    Public Sub FormulariosLeenSusRecursos()
        Dim oEnsayo = ensayoConEscalones(60, 5)
        Dim oInter As New clsInterpreta(oEnsayo)
        Using fCurva As New frmCurvaCarac(oEnsayo, oInter, False)
        End Using
    End Sub
End Class

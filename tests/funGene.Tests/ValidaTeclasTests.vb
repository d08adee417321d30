Imports System.Windows.Forms
Imports funGene

Public Class ValidaTeclasTests
    ' Keys typed one by one at the end of the box; a key that limitaTeclas lets through is added.
    Private Function teclea(sTexto As String, nTipo As RestriccionTeclas) As String
        Using oCaja As New TextBox
            For Each c As Char In sTexto
                oCaja.SelectionStart = oCaja.Text.Length
                Dim e As KeyPressEventArgs = limitaTeclas(oCaja, New KeyPressEventArgs(c), nTipo)
                If Not e.Handled Then oCaja.AppendText(e.KeyChar)
            Next
            Return oCaja.Text
        End Using
    End Function

    ' A level below zero is typed as it is read: minus, zero, separator, decimals.
    <Fact>
    Public Sub NegativoMenorQueUnoSeTecleaEnOrden()
        Dim sSepa As String = ChrW(SeparadorDecimal())
        Assert.Equal("-0" & sSepa & "25", teclea("-0.25", RestriccionTeclas.Solo_numeros_decimal_menos))
        Assert.Equal("-0" & sSepa & "5", teclea("-00.5", RestriccionTeclas.Solo_numeros_decimal_menos))
    End Sub
End Class

Imports System.Windows.Forms
Imports funSLUG

''' <summary>
''' frmFijarPar as the main window and the graph window open it: shown modally, a value typed in
''' a box, then Aceptar; they copy TMAX and NCAM only when ShowDialog returns OK.
''' </summary>
Public Class FijarParTests

    <Fact>
    Public Sub FijarPar_Aceptar_devuelve_OK_con_el_tiempo_tecleado()
        Dim inter As New clsInterpretaSlug(New clsEnsayoSlug(Nothing)) With {.TMAX = 240, .NCAM = 50}
        Dim f As New frmFijarPar(inter)
        AddHandler f.Shown, Sub()
                                f.txtDatos_1.Focus()
                                f.txtDatos_1.Text = "300"
                                f.BAceptar_1.Focus()
                                f.BAceptar_1.PerformClick()
                            End Sub
        Dim resultado = f.ShowDialog()
        f.Dispose()
        Assert.Equal(DialogResult.OK, resultado)
        Assert.Equal(300, f.TMAX)
        Assert.Equal(50, f.NCAM)
    End Sub

End Class

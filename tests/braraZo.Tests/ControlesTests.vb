Imports braraZo

Public Class ControlesTests
    ''' <summary>
    ''' A 1000 x 2000 extent on 100 x 200 pixels gives 10 units per pixel; x 100..300 maps to
    ''' 10..30, and y 1500..1900 to 50..10 counted down from 2000.
    ''' </summary>
    <Fact>
    Public Sub MapaPasaCoordenadasAPixeles()
        Using m As New MapControl With {.Size = New Size(100, 200)}
            m.setPicture(Nothing, 0, 1000, 0, 2000, 100)
            m.repinta_box(100, 300, 1500, 1900)
            Assert.Equal(Rectangle.FromLTRB(10, 10, 30, 50), m.Recuadro)
        End Using
    End Sub

    <Fact>
    Public Sub ListaConUnaSolaMarcaYColores()
        ' With CheckOnlyOne, checking item 1 unticks item 0; colours stay per item.
        Using l As New ctlCheckedListBox With {.CheckOnlyOne = True}
            l.Add("uno", Color.DarkBlue) : l.Add("dos", Color.DarkRed)
            l.SetItemChecked(0, True)
            l.SetItemChecked(1, True)
            Assert.False(l.GetItemChecked(0))
            Assert.True(l.GetItemChecked(1))
            l.ColorItem(0) = Color.Green
            Assert.Equal(Color.Green, l.ColorItem(0))
            Assert.Equal(Color.DarkRed, l.ColorItem(1))
        End Using
    End Sub

    <Fact>
    Public Sub BarraRecortaLaPosicion()
        Using b As New ctlXpProgressBar With {.PositionMin = 0, .PositionMax = 10}
            b.Position = 25
            Assert.Equal(10, b.Position)
        End Using
    End Sub

    <Fact>
    Public Sub CadaBotonDeEstadoGuardaElSuyo()
        Using b1 As New stateButton, b2 As New stateButton
            b1.Status = stateButton.stat.Disabled
            Assert.Equal(stateButton.stat.Normal, b2.Status)
        End Using
    End Sub
End Class

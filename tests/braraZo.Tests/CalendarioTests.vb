Imports braraZo
Imports funGene

Public Class CalendarioTests
    ' The year calendar draws its months (Mono paints MonthCalendar in managed code).
    <Fact>
    Public Sub CalendarioPintaSusMeses()
        Using c As New __ctlCalendario With {.Size = New Size(700, 500)}
            Using bmp As New Bitmap(c.Width, c.Height)
                c.DrawToBitmap(bmp, New Rectangle(0, 0, c.Width, c.Height))
                ' Checks every second pixel each way and counts the dark ones (brightness under
                ' 0.5); a blank control gives none, so more than 100 shows months were painted.
                Dim nTinta = (From x In Enumerable.Range(0, c.Width \ 2), y In Enumerable.Range(0, c.Height \ 2)
                              Where bmp.GetPixel(x * 2, y * 2).GetBrightness < 0.5).Count
                ' The count is the failure message.
                Assert.True(nTinta > 100, nTinta.ToString)
            End Using
        End Using
    End Sub
End Class

Partial Public Module funPibe

    ''' <summary>
    ''' Calendario de lecturas por defecto de un estadillo de bombeo, en minutos desde el inicio
    ''' (más seguidas al principio, cada vez más espaciadas), sin nivel medido y útiles.
    ''' </summary>
    Public Function medidasPorDefecto() As ArrayList
        Dim aMinutos() As Single = {0, 0.5, 1, 1.5, 2, 2.5, 3, 4, 5, 6, 7, 8, 9, 10, 12, 15, 20, 25, 30,
                                    40, 50, 60, 75, 90, 105, 120, 150, 180, 210, 240, 300, 360, 420,
                                    480, 600, 720, 900, 1080, 1260, 1440, 1800, 2160, 2520, 2880}
        Dim lasMedidas As New ArrayList
        For Each nMinu As Single In aMinutos
            lasMedidas.Add(New funDeclara.oMedida With {.Minu = nMinu, .Nivel = Nothing, .Observa = "", .Util = True})
        Next
        Return lasMedidas
    End Function

End Module

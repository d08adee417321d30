Partial Public Module funDeclara
    ''' <summary>
    ''' clsSerieDatosTempo.TipoValor as the reserve forms set it: 1 = totals over the interval,
    ''' 2 = mean values (tipoValorDefecto gives 2 to levels). A reserve volume and a water-table
    ''' height are states, read as means.
    ''' </summary>
    Public Enum TipoValorSerie As Integer
        VALOR_TIPO_Reserva = 2
        VALOR_TIPO_Cota = 2
    End Enum
End Module

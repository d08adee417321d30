Partial Public Module funGrafos

    ''' <summary>Tabs of clsGrafosSalida.misPestas (1 system balance, 2 node balance, 3 year, 4 month, 5 day).</summary>
    Public Enum enuPestas As Integer
        ResultadosMensuales = 4
        ResultadosDiarios = 5
        BalanceMensualNudos = 6
        BalanceDiarioNudos = 7
    End Enum

    ''' <summary>Kind of a results table, kept as text in TomoMiTempo.miTipo ("1" volumes).</summary>
    Public Enum ModoResultados As Integer
        VOLUMENES = 1
    End Enum

End Module

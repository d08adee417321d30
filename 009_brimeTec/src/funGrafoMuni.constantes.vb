' Indexes and codes of the municipal network (conductions, nodes, conditions) that the
' funGrafoMuni routines and the element forms read by name. The values are the positions and
' codes those routines use, by name or as plain numbers.
Partial Public Module funGrafoMuni

    ''' <summary>Positions in a conduction arc's Variable().</summary>
    Public Enum CONDPOS As Integer
        Tipo_Gravedad_Impul = 0
        COEFILT = 1
        Qimpo = 2
        Pot_Activa = 3
        Pot_Leida = 4
        Tipo_Electrico = 5
        Longitud = 6
        Long_Equival = 7
        Diametro = 8
        CosteFijo = 10
    End Enum

    ''' <summary>Value of CONDPOS.Tipo_Gravedad_Impul: 0 gravity, 1 pumped.</summary>
    Public Enum TIPOCONDU As Integer
        GRAVEDAD = 0
        IMPULSION = 1
    End Enum

    ''' <summary>Electric tariff of a conduction (CONDPOS.Tipo_Electrico): number of periods.</summary>
    Public Enum TIPOCONDU_ELE As Integer
        SinElectr = 0
        Peria_2 = 2
        Peria_3_1 = 3
        Peria_3_65 = 4
    End Enum

    ''' <summary>Columns of CONARCO: outlet and inlet node of an arc.</summary>
    Public Enum SAENT As Integer
        Salida = 1
        Entrada = 2
    End Enum

    ''' <summary>Rows of QEXTCON: flow at the minimum and at the maximum velocity.</summary>
    Public Enum QREFCONDU As Integer
        MinimoVelo = 1
        MaximoVelo = 2
    End Enum

    ''' <summary>nCondi of a valve condition (nTipo 10 or more).</summary>
    Public Enum CONDILLAV As Integer
        Cerrada = 10
        Abierta = 11
    End Enum

    ''' <summary>nTipo of a condition: start, stop and valley stop of a pump, by level or by order.</summary>
    Public Enum ACTFINAL As Integer
        ArranqBomba = 1
        ParadBomba = 2
        ParadBombaPV = 3
        ArranqBombaOrden = 11
        ParadBombaOrden = 12
        ParadBombaPVorden = 13
    End Enum

    ''' <summary>nCondi of a tank condition read from an old "arriba" flag: index in laCondicion.aCondi.</summary>
    Public Enum TipoCondicionDeposito As Integer
        Superior = 0
        Inferior = 4
    End Enum

    ''' <summary>nCondi of any other condition read from an old "arriba" flag (open / closed).</summary>
    Public Enum TipoCondicionDemanda As Integer
        Inferior = 10
        Superior = 11
    End Enum

    ''' <summary>Positions of a conduction's length, equivalent length and diameter in Variable().</summary>
    Public Enum RegimenCaudalesArco As Integer
        q_av = 6
        q_bv = 7
    End Enum
    Public Enum Kvar As Integer
        Diam = 8
    End Enum

    ''' <summary>Positions in a node's Variable() (reservoir levels, filling curve type).</summary>
    Public Const IE_TIPO_CURVA As Integer = 0
    Public Const IE_COTA_INICIAL As Integer = 2
    Public Const IE_COTA_VERTEDERO As Integer = 3
    Public Const IE_COTA_BASE As Integer = 4
    ''' <summary>Filling curve by three coefficients (option 1) or by points (option 2).</summary>
    Public Const CurvaExponencial As Integer = 1
    Public Const CurvaLineal As Integer = 2

    Public Const MAXIMAS_VARIABLES As Integer = clsGrafoEle.numMaxVaris
    Public Const MAXIMOS_MESES As Integer = 12
    Public Const UNI_MSNM As String = "m s.n.m."
    Public Const DescVolumenCritico As String = "Vol. crítico (hm3)"

    ''' <summary>nOpc of funGrafos.cargaCombo: which series a combo lists.</summary>
    Public Enum eTipoSerieHidrica As Integer
        demanda_consumos = 1
        calibracion = 11
    End Enum

End Module

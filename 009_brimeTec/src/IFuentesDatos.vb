Imports funTrasero
Imports funTrasero.funDeclara

''' <summary>
''' A time treatment that also holds its own data sources: time series by type (inflow,
''' evaporation, demand) and calibration series, looked up by IDE. clsCapaGrafo implements it.
''' </summary>
Public Interface IFuentesDatos
    Inherits ITratamientoTempo
    ReadOnly Property SeriesTemporales() As List(Of clsSerieDatosTempo)
    ReadOnly Property SeriesCalibracion() As List(Of clsSerieDatosTempo)
    Function AddSerie(ByVal esaSerie As clsSerieDatosTempo) As Boolean
    Function AddSerieCali(ByVal esaSerie As clsSerieDatosTempo) As Boolean
    Function IndexSerCali(ByVal nIDE As Integer) As clsSerieDatosTempo
    Function IndexSerTempo(ByVal TipoSer As Tipo_Serie_Temporal, ByVal nIDE As Integer) As clsSerieDatosTempo
    Sub iniciaSeries()
    Function numeroSeriesPorTipo(ByVal eseTipo As Tipo_Serie_Temporal) As Integer
    Function RemoveSerieTemp(ByVal esaSerie As clsSerieDatosTempo) As Boolean
    Function RemoveSerieCali(ByVal esaSerie As clsSerieDatosTempo) As Boolean
    Function ultimoIDESegunTipo() As Integer
    Function ultimoIDESegunTipo(ByVal eseTipo As Tipo_Serie_Temporal) As Integer
End Interface

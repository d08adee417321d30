''' <summary>
''' Input data of one pumping optimization: well, pipes, singular elements, demands, electrical
''' installation, tariffs and the results of the last calculation. Numeric inputs are kept as
''' the texts typed by the user ("" means not given), as funCalculos reads them.
''' </summary>
Public Class clsDatosIxsavel
    Implements funGene.funDeclara.IConNombre

    Private nIde As Integer
    Private sNombre As String = ""
    Public Texto As String = ""

    'Pozo y bomba
    Public elSondeo As funDeclara.CaracterTramo
    Public misTramos As New List(Of funDeclara.CaracterTramo)
    Public misSingus As New List(Of funDeclara.EleSingular)
    Public nPp As String = ""
    Public nPne As String = ""
    Public nPmax As String = ""
    Public nHg As String = ""
    Public nHm As String = ""
    Public nAACc As String = ""
    Public nBBCc As String = ""
    Public nNNCc As String = ""

    'Caudales y demandas (1 a 12 meses, 1 a 24 horas)
    Public nQmin As String = ""
    Public nQmax As String = ""
    Public nCaudal As String = ""
    Public aDemandas(12) As String
    Public aHoras(12) As String
    Public aDemanHoras(24) As String

    'Depósito: niveles de arranque y paro por tipo de día (1 a 4) y periodo (1 a 6)
    Public bCtrlDepo As Boolean
    Public nCapaDepo As String = ""
    Public nCapaIni As Single
    Public NARR(4, 6) As Single
    Public NPAR(4, 6) As Single

    'Instalación eléctrica
    Public nTen As String = ""
    Public nInt As String = ""
    Public nCos_1 As String = ""
    Public nCos_2 As String = ""
    Public nR_1 As String = ""
    Public nR_2 As String = ""
    Public nR_3 As String = ""
    Public nR_4 As String = ""
    Public nSeccCu As String = ""
    Public nSeccAl As String = ""
    Public nLongCu As String = ""
    Public nLongAl As String = ""
    Public nPotTrans As String = ""
    Public nPotContra As String = ""
    Public bTipoAr As Boolean

    'Tarifas: las seleccionadas (índice = IDE - 1) y, si son propias, su juego
    Public bConTarisPropis As Boolean
    Public bConReactiva As Boolean
    Public Tarifas As New clsTarifas
    Public aTarifas() As Boolean = New Boolean() {}

    Public misInversiones As New List(Of funDeclara.LaInversion)
    Public misResultados(0) As clsResultados

    Public Sub New(ByVal numID As Integer)
        nIde = numID
        For nI As Integer = 0 To 12
            aDemandas(nI) = ""
            aHoras(nI) = ""
        Next
        For nI As Integer = 0 To 24
            aDemanHoras(nI) = ""
        Next
        misResultados(0) = New clsResultados(Me)
    End Sub

    Public Property IDE() As Integer Implements funGene.funDeclara.IConNombre.IDE
        Get
            Return nIde
        End Get
        Set(ByVal value As Integer)
            nIde = value
        End Set
    End Property

    Public Property Nombre() As String Implements funGene.funDeclara.IConNombre.Nombre
        Get
            Return sNombre
        End Get
        Set(ByVal value As String)
            sNombre = value
        End Set
    End Property
End Class

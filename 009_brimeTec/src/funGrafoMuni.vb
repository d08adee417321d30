Option Strict Off
Option Explicit On
Imports funDeclara
''' <summary>
''' Module fields exist once per process, so every simulation run in the same process reads and
''' overwrites the same state.
''' </summary>
Public Module funGrafoMuni
#Region "VARIABLES GLOBALES EN FUNGRAFOMUNI"

    Public INTER, ITEMAX As Integer
    ''' <summary>
    ''' In VB.NET every name in a comma list takes the trailing type, so CERR and ALFAINI are both
    ''' Single.
    ''' </summary>
    Public CERR, ALFAINI As Single
    Public CFIC As Byte
    Public NMESES As Integer 'Número de meses para la simulación

    Public UsoALFA As Boolean
    Public LimiteALFA As Single
    Public RECAL As Boolean 'Para DEFAULT constantes.Pero también en Aforos no quiero recalibrar

    'Variables que controlan el modo Matriz
    Public MatrizMinu As Boolean '19/12/07 Cambiamos a Booleano todas las que se ven por ahí
    Public CBIG, HTOL, QTOL, CTOL As Single
    Friend miTablaMaterial As DataTable '25/10/07


    Friend _miGrafo As clsCapaGrafo 'MARCA 30/9/2007

    ''' <summary>
    ''' These arrays are declared without bounds and stay Nothing until ReDim sizes them, so reading
    ''' one earlier throws NullReferenceException.
    ''' </summary>
    Friend Matriz(,) As Integer
    Friend CONARCO(,) As Integer
    Friend CONNUSA(,) As Integer '31/10/07 hace falta???
    Friend CONNUEN(,) As Integer
    Friend NCONEC(,,) As Integer
    Friend NUDRED(,) As Integer
    Friend NGCON() As Integer
    Friend NGBOM() As Integer
    Friend NGVAL() As Integer

    Friend NNUDG() As Integer

    Friend aCONDUC() As clsGrafoEleArco '07/05/09
    Friend aAPORT() As clsGrafoEleNodo '18/07/05 carga de turbinación
    Friend aNODOS() As clsGrafoEleNodo '07/05/09
    Friend aDEMAN() As clsGrafoEleNodo '08/05/09
    'para el arco de extracción total del embalse en una termica
    Friend aTOMAS() As clsGrafoEleArco '01/07/05
    Private aControlNodosEnLaSaca() As Boolean '01/07/05
    Friend CONTCAL(,,) As Integer 'bandera para el cálculo de los parámetros de calibración
    '30/11/99
    Private NDIAS() As Integer 'para leer las series--------------------------------30/4/98
    Friend TARPER(,) As Integer
    Friend DOSPER(,) As Integer 'AQUI programación de modos
    Friend TRESPA0(,) As Integer '10/12/07
    Friend TRESPA1(,) As Integer
    Friend SEISPER(,) As Integer '14/7/2005

    Private NTS As Integer
    Private NCON As Integer
    Private APORT(,) As Single
    Private TIPAPO() As Byte
    Private COTA() As Single '05/06/02
    Private ARCORES As Integer 'para almacenar nudos de salida de los diferentes usos 31/03/10 Single->Integer
    Private RESARCO() As Integer '23/05/02
    Private PRESION() As Single '06/07/2011 Presion tubos en m.c.a.
    ''' <summary>
    ''' Nothing until a List is created.
    ''' </summary>
    Private laListaHitos As List(Of vHitoTempo)

    ''' <summary>
    ''' Componente GDI+ para dibujar
    ''' </summary>
    ''' <remarks>Al asignarse llama al evento GeneraNumerosEvent, que asigna a toda la red y a cada nodo y arco su coordenada en el centro.</remarks>
    Friend WithEvents fControl As frmControlEjecucion_2

#End Region


End Module

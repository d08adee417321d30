Option Strict Off
Option Explicit On
Imports funDeclara
''' <summary>
''' Module fields exist once per process, so every simulation run in the same process reads and
''' overwrites the same state.
''' </summary>
Partial Public Module funGrafoMuni
#Region "VARIABLES GLOBALES EN FUNGRAFOMUNI"

    ''' <summary>
    ''' In VB.NET every name in a comma list takes the trailing type, so CERR and ALFAINI are both
    ''' Single.
    ''' </summary>


    'Variables que controlan el modo Matriz
    Friend miTablaMaterial As DataTable '25/10/07



    ''' <summary>
    ''' These arrays are declared without bounds and stay Nothing until ReDim sizes them, so reading
    ''' one earlier throws NullReferenceException.
    ''' </summary>
    Friend Matriz(,) As Integer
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

    ''' <summary>
    ''' Componente GDI+ para dibujar
    ''' </summary>
    ''' <remarks>Al asignarse llama al evento GeneraNumerosEvent, que asigna a toda la red y a cada nodo y arco su coordenada en el centro.</remarks>
    Friend WithEvents fControl As frmControlEjecucion_2

#End Region


End Module

Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports funTrasero
Imports funGDI.modGeneral
Imports funGDI.clsGrafico
Imports funGene
Imports braraZo.modControles
Imports funHidro.modCorridasHidr
Imports funHidro.modSalidasHidr

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmControlEjecucion_2
    Inherits braraZo.ctlFormRelleno

    ''' <summary>
    ''' This container holds the non-control components the designer creates, and Dispose releases
    ''' it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents optMapa_3 As System.Windows.Forms.RadioButton
    Friend WithEvents optMapa_0 As System.Windows.Forms.RadioButton
    Friend WithEvents panMapaRig As System.Windows.Forms.Panel
    Friend WithEvents cmbElementos As System.Windows.Forms.ComboBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents optTipoEle_2 As System.Windows.Forms.RadioButton
    Friend WithEvents optTipoEle_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents panMapaLef As System.Windows.Forms.Panel
    Friend WithEvents lblFuente_2 As System.Windows.Forms.Label
    Friend WithEvents lblFuente_1 As System.Windows.Forms.Label
    Friend WithEvents cmbVaris_2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblVaris_2 As System.Windows.Forms.Label
    Friend WithEvents cmbVaris_1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblVaris_1 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents panSepa_1 As System.Windows.Forms.Panel
    Friend WithEvents lblTitulo_2 As System.Windows.Forms.Label
    Friend WithEvents panPerfil As System.Windows.Forms.Panel
    Friend WithEvents panPerfilCen As System.Windows.Forms.Panel
    Friend WithEvents picPerfil As System.Windows.Forms.PictureBox
    Friend WithEvents panPerfilRig As System.Windows.Forms.Panel
    Friend WithEvents panPerfilLef As System.Windows.Forms.Panel
    Friend WithEvents cmbRecorridos As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents cmbNodoFin As System.Windows.Forms.ComboBox
    Friend WithEvents lblNodoFin As System.Windows.Forms.Label
    Friend WithEvents cmbNodoIni As System.Windows.Forms.ComboBox
    Friend WithEvents lblNodoIni As System.Windows.Forms.Label
    Friend WithEvents panBotones As System.Windows.Forms.Panel
    Friend WithEvents panSepa_3 As System.Windows.Forms.Panel
    Friend WithEvents panCenCen As System.Windows.Forms.Panel
    Friend WithEvents CtlXpProgressBar1 As braraZo.ctlXpProgressBar
    Friend WithEvents chkEnlace As System.Windows.Forms.CheckBox
    Friend WithEvents panLabels_2 As System.Windows.Forms.Panel
    Friend WithEvents lblMin_2 As System.Windows.Forms.Label
    Friend WithEvents lblHor_2 As System.Windows.Forms.Label
    Friend WithEvents lblDia_2 As System.Windows.Forms.Label
    Friend WithEvents lblMes_2 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkSer_2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSer_1 As System.Windows.Forms.CheckBox
    Friend WithEvents panDatosEle As System.Windows.Forms.Panel
    Friend WithEvents lblDatos_5 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_4 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_3 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_2 As System.Windows.Forms.Label
    Friend WithEvents lblDatos_1 As System.Windows.Forms.Label
    Friend WithEvents lblRotuDatos_5 As System.Windows.Forms.Label
    Friend WithEvents lblUnisDatos_5 As System.Windows.Forms.Label
    Friend WithEvents lblRotuDatos_4 As System.Windows.Forms.Label
    Friend WithEvents lblUnisDatos_4 As System.Windows.Forms.Label
    Friend WithEvents lblRotuDatos_3 As System.Windows.Forms.Label
    Friend WithEvents lblUnisDatos_3 As System.Windows.Forms.Label
    Friend WithEvents lblRotuDatos_2 As System.Windows.Forms.Label
    Friend WithEvents lblUnisDatos_2 As System.Windows.Forms.Label
    Friend WithEvents lblRotuDatos_1 As System.Windows.Forms.Label
    Friend WithEvents lblUnisDatos_1 As System.Windows.Forms.Label

    Private ElProyecto As clsProyectoMisSapos

    Private laListaNodosPerfil As New List(Of clsGrafoEleNodo)
    ''' <summary>
    ''' Dim at class level gives Private access, the same as misTablasMin.
    ''' </summary>
    Dim misTablas As clsGrafoSalida
    Private misTablasMin As clsGrafoSalida

#Region " Variables Máquina estados "

    ''' <summary>
    ''' The list is Nothing until an instance is created, so adding to it first throws a
    ''' NullReferenceException.
    ''' </summary>
    Private _laListaHitos As List(Of funDeclara.vHitoTempo)
    Private _hitoActual As funDeclara.vHitoTempo
    Private _hitoEnPausa As funDeclara.vHitoTempo
    Private bHitoNuevo As Boolean

    Private miTabla As DataTable
    Private dv_1 As DataView

#End Region

    Private eseGrafoOriginal As clsCapaGrafo


#Region " variables fichero datos hitos"
    ''' <summary>
    ''' Both counters are 0 when the form is built.
    ''' </summary>
    Dim NTS As Integer
    Dim NCON As Integer
#End Region

#Region " Variables REDSACA"
    ''' <summary>
    ''' These arrays are declared without bounds and stay Nothing until ReDim sizes them. Indexing
    ''' or reading their length before then throws.
    ''' </summary>
    Dim APORT(,) As Single ' Aportaciones a la red
    Dim TIPAPO() As Byte ' Tipo de aportaciones
    Dim COTA() As Single        ' Cota de los arcos
    Dim ARCORES As Integer ' Número de resultados
    Dim RESARCO() As Integer ' Arcos resultado
    Dim PRESION() As Single ' Presion en los nodos
#End Region

#Region " Variables fichero de capas "
    ''' <summary>
    ''' Quantities 1 to 8 each have an H, D and M array. Those numbered 1 to 5 hold Double and those
    ''' numbered 6 to 8 hold Single. Like the arrays above, all of them are Nothing until sized.
    ''' </summary>
    Dim AUX1_H(,) As Double ' Caudales mínimos en los arcos
    Dim AUX1_D(,) As Double ' Caudales medios en los arcos
    Dim AUX1_M(,) As Double ' Caudales máximos en los arcos
    Dim AUX2_H(,) As Double ' Velocidad mínima
    Dim AUX2_D(,) As Double ' Velocidad media
    Dim AUX2_M(,) As Double ' Velocidad máxima
    Dim AUX3_H(,) As Double ' Módulo Hidráulico mínimo en los arcos modular
    Dim AUX3_D(,) As Double ' Módulo Hidráulico medio en los arcos modular
    Dim AUX3_M(,) As Double ' Módulo Hidráulico máximo en los arcos modular
    Dim AUX4_H(,) As Double ' Caudal entrante mínimo en los nodos
    Dim AUX4_D(,) As Double ' Caudal entrante medio en los nodos
    Dim AUX4_M(,) As Double ' Caudal entrante máximo en los nodos
    Dim AUX5_H(,) As Double ' Calidad mínima en los nodos
    Dim AUX5_D(,) As Double ' Calidad media en los nodos
    Dim AUX5_M(,) As Double ' Calidad máxima en los nodos
    Dim AUX6_H(,) As Single ' Problemas capacidad mínimos en los arcos
    Dim AUX6_D(,) As Single ' Problemas capacidad medio en los arcos
    Dim AUX6_M(,) As Single ' Problemas capacidad máximos en los arcos
    Dim AUX7_H(,) As Single ' Modo de esfuerzo mínimo en los arcos
    Dim AUX7_D(,) As Single ' Modo de esfuerzo medio en los arcos
    Dim AUX7_M(,) As Single ' Modo de esfuerzo máximo en los arcos
    Dim AUX8_H(,) As Single ' Factor de seguridad mínimo en los arcos
    Dim AUX8_D(,) As Single ' Factor de seguridad medio en los arcos
    Dim AUX8_M(,) As Single ' Factor de seguridad máximo en los arcos

    ''' <summary>
    ''' Each AUXn_Tempo has the element type of the AUXn_H/D/M arrays with the same number. Under
    ''' Option Strict Off a Double written into a Single array converts without a compile error and
    ''' loses precision, so copying across types stays silent.
    ''' </summary>
    Dim AUX1_Tempo() As Double
    Dim AUX2_Tempo() As Double
    Dim AUX3_Tempo() As Double
    Dim AUX4_Tempo() As Double
    Dim AUX5_Tempo() As Double
    Dim AUX6_Tempo() As Single
    Dim AUX7_Tempo() As Single
    Dim AUX8_Tempo() As Single
#End Region

#Region " Variables control panel cabecera "
    ''' <summary>
    ''' Every Boolean in this region starts as False, and every Integer counter and coordinate
    ''' but the monitor's height (700) starts as 0, when the form is constructed.
    ''' </summary>
    Private bPrimeraVez As Boolean
    Private bMonitorVisible As Boolean

    Private nAltoFormu As Integer = 700

    Private bCortaYa As Boolean ' Hay que parar el cálculo porque hay un error

    Private bPausa As Boolean
    Private bPausaNext As Boolean
    Private nTipoCorte As Integer

    Private bMuevePanta As Boolean
    ''' <summary>
    ''' In VB.NET one As clause covers every name in the list, so all four names on these two lines
    ''' are Integer.
    ''' </summary>
    Private nRatonX, nRatonY As Integer
    Private nFormuX, nFormuY As Integer

    Private nOpcion As Integer

    Private miTexto_1 As funGDI.clsTexto
    Private miTexto_2 As funGDI.clsTexto


    Private oGrafico As funGDI.clsGrafico

    Private pPunto1 As Point
    Private pPunto2 As Point
    Private bAsel As Boolean

    Private bTracking As Boolean

    Private bSiDibujo As Boolean
    Private bDobleBuffer As Boolean
    Private bCalidadDibu As Boolean

    ''' <summary>
    ''' Each name on these lines carries its own As Boolean, so none of them is Object.
    ''' </summary>
    Private bHayQueDibujar As Boolean, bDibujaResto As Boolean
    Private bMeMeto As Boolean
    Private bCerrarForm As Boolean, bOtraVezNo As Boolean
    Private bHayCambios As Boolean

    '' Declaraciones necesarias para los ToolTip
    Private elToolTip As ToolTip

#End Region


#Region " Eventos propios "

#End Region

    Private sIdioma As String

    ''' <summary>
    ''' The debugger steps over this method by default, so breakpoints inside it are needed to stop
    ''' here.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base class Dispose run even when releasing the components throws,
        ' so the form and its child controls are still torn down.
        Try
            ' Components are released only on an explicit Dispose, never from the finalizer path.
            ' The field stays Nothing while the form holds no designer components, so the check
            ' avoids a null reference.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

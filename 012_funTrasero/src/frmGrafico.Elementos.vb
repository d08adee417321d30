' Declares this partial form's controls as WithEvents fields (menus, status, generic, background,
' legend and splitter panels) plus a shared form reference that starts empty.
Imports funGDI.funGDIPlus
Imports funGene
Imports funGene.funCadena
Imports funGene.braraZo
Imports funGene.funBD
Imports funGene.funConversion
Imports funGene.funDebug
Imports funGene.funDeclara
Imports funGene.funEventos
Imports funGene.funFicheros
Imports funGene.funForm
Imports funGene.funMensajes
Imports funGene.funNumerico
Imports funGene.funSistema
Imports funGene.funTipos
Imports funGene.funTipos.funEnum
Imports funGene.funValidar
Imports braraZo.funCtlMensajes
Imports funGene.funInicial
Imports System.Xml.Serialization
Imports braraZo.funCtlLeyenda
Imports braraZo.funCtlMapa

Partial Public Class frmGrafico
    Inherits System.Windows.Forms.Form
    Implements funDeclara.IConGrafico, IConNombre
#Region " Elementos del formulario "
#Region " Menú Aplicación "
        ''' <summary>
        ''' WithEvents lets methods with a Handles clause on this field receive its events, and
        ''' assigning another item moves those handlers to it.
        ''' </summary>
        Public WithEvents mnuAyu As ToolStripMenuItem
#End Region
#Region " Panel estado "
        Public WithEvents picEstado As Panel
#End Region
#Region " Paneles genéricos más a usar "
        ''' <summary>
        ''' These five generic panels are separate fields rather than an array, so code must name
        ''' each one directly.
        ''' </summary>
        Public WithEvents picPanel_4 As Panel
        Public WithEvents picPanel_3 As Panel
        Public WithEvents picPanel_2 As Panel
        Public WithEvents picPanel_1 As Panel
        Public WithEvents picPanel_0 As Panel
#End Region
#Region " Relleno del formulario "
        Public WithEvents picFondo_0 As Panel
#End Region
#Region " Leyenda dibujada "
        Public WithEvents picLeyenda As Panel
        Public WithEvents chkCapas_0 As CheckBox

#End Region
#Region " Elementos del splitter horizontal del mapa "
        Public WithEvents imgSplitter As Panel
#End Region
#Region " Elementos de formas "
        Public WithEvents picSplitter As Panel
#End Region
        Public WithEvents mnuGraEje2 As ToolStripMenuItem
    ''' <summary>
    ''' Protected, so only this class and derived forms reach the menu strip directly.
    ''' </summary>
    Protected WithEvents MenuStrip1 As MenuStrip
    Public WithEvents ToolStrip1 As ToolStrip
#End Region

    ''' <summary>
    ''' Shared, so there is one value for the class rather than one per form, and it stays Nothing
    ''' until assigned.
    ''' </summary>
    Private Shared ChildInstance As frmGrafico = Nothing

End Class

' Holds the designer half of a Windows form along with the fields its other half works on: a graph
' layer, an arc element with its start and end elements, change and read-only flags, text display
' settings and numeric values. Dispose releases the designer's component container, then hands off
' to the base form.
Imports CH = funSuiteCH.funSuite
Imports funGene.clsGene
Imports funGene.clsGeneOptim
Imports funGene.clsGeneEstruc
Imports belroNor.clsIxsavel
Imports funGDI.funGDI
Imports funGDI.clsGDI
Imports brimeTec.brimeTec

Imports funHidro.clsHidraulica
Imports funHidro.funHidras
Imports funHidro.clsConduc
Imports funHidro.clsGeneHidro

Imports funTrasero.clsCapaGrafo


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmProEleArco_1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' With disposing false the call comes from finalization, so managed components are left
        ' alone; the container can also be Nothing when no component was registered.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs on both paths, so the base form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods bind to these buttons through Handles clauses.
    ''' </summary>
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton

    Private _miGrafo As clsCapaGrafo
    Private _miArco As clsGrafoEleArco
    Private bHayCambiosEnEle As Boolean
    Private bSoloLectura As Boolean
    Private eseEleIni As clsGrafoEle
    Private eseEleFin As clsGrafoEle
    Private sNombre As String
    Private bVerTexto As Boolean
    Private nTXx, nTYy As Single
    Private oAlinea As AlineacionesTexto
    Private nRotacion As Integer
    Private miFuente As Font
    Private miColorF As Color
    Private nPrior As Integer
    Private aVar() As Single
    Private nVar4b As Single
    Private _material As String
    Private _presion As String

    Private nNodoRel, nNodoIni, nNodoFin As Integer
    Private nColumna As Integer
End Class

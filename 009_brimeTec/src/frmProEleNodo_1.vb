' Declares part of a Windows Forms dialog: designer disposal logic, a few toolbar and radio-button
' controls, and private state tied to a graph layer and one node element, with text-display
' settings and five string constants.
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports braraZo
Imports funGDI.funGDI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmProEleNodo_1
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base form's disposal run even if releasing the component container
        ' throws.
        Try
            ' The container is released only on an explicit Dispose call, not during finalization,
            ' and is skipped when the designer created no container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents optCurva_2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents optCurva_1 As System.Windows.Forms.RadioButton

    'Para el CONTROL de elementos del PROYECTO
    Private _miGrafo As clsCapaGrafo
    Private _miNodo As clsGrafoEleNodo
    Private bHayCambiosEnEle As Boolean
    Private bSoloLectura As Boolean         'Si el form va a salir bloqueado -> ReadOnly
    Private sNombre As String
    Private bVerTexto As Boolean
    Private nTXx, nTYy As Single
    Private oAlinea As AlineacionesTexto
    Private nRotacion As Integer
    Private miFuente As Font
    Private miColorF As Color
    Private nPrior As Integer
    Private aVar() As Single
    Private _material As String
    Private _presion As String
    Private nCota As Single
    Private nNodoRel As Integer
    Private nColumna As Integer
    'Constantes
    Const sTab1 As String = "Aportación"
    Const sTab2 As String = "Evaporación"
    Const sTab3 As String = "Demanda"
    Const sTab4 As String = "Calibración"
    Const sTab5 As String = "Balance"
End Class

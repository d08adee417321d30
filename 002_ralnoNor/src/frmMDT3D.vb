Imports braraZo
Imports funGDI
Imports System.ComponentModel
Imports brimeTec
Imports brimeTec.funciones
Imports funGene

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMDT3D
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form is still disposed even if disposing the
        ' component container throws.
        Try
            ' When disposing is False the call comes from the finalizer, so managed components
            ' must not be touched. The container may also be Nothing if the form holds no designer
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkCandado_1 As System.Windows.Forms.CheckBox
    Friend WithEvents picEstado_2 As System.Windows.Forms.Panel
    Friend WithEvents picEstado_1 As System.Windows.Forms.Panel
    Friend WithEvents picEstado_3 As System.Windows.Forms.Panel
    Friend WithEvents chkCandado_2 As System.Windows.Forms.CheckBox
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents CtlDataGrid1 As braraZo.ctlDataGrid
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents optMetodo_1 As System.Windows.Forms.RadioButton
    Friend WithEvents optMetodo_2 As System.Windows.Forms.RadioButton
    Friend WithEvents NumericUpDown_3 As System.Windows.Forms.NumericUpDown

    Private ElProyecto3D As clsProyectoGenera3D
    Private _miVista As brimeTec.clsVista

    Private eseMDT As String 'Nombre del Mdt que tenemos
    Private aMDT As brimeTec.clsMallaSingle 'Recogemos nuestro Mdt
    ''' <summary>
    ''' The three tables stay Nothing until they are assigned, so code must check for Nothing before
    ''' using them.
    ''' </summary>
    Private miTablaLin As System.Data.DataTable
    Private miTablaPol As System.Data.DataTable
    Private miTablaPuntos As System.Data.DataTable
    ''' <summary>
    ''' This is a Visual Basic Collection, so its indexes start at 1, not 0.
    ''' </summary>
    Private misMallas As Collection
    Private oQueCuerpos As brimeTec.clsCapaShape

    Private bMeMeto As Boolean 'Codigo para ver si es necesario que se me meta en la carga de datos
    ''' <summary>
    ''' This starts at 0 until it is set.
    ''' </summary>
    Private nOperacion As Integer
    ''' <summary>Values of nOperacion: the index of ComboBox_1 (0 is the contacts layer to points in the database).</summary>
    Private Enum PendienteOperacion
        RECORDOnuevo = 0
    End Enum

    ''' <summary>
    ''' RaiseEvent does nothing when no handler is attached, so raising this event is harmless if
    ''' nobody listens.
    ''' </summary>
    Public Event CambioEnTabla As CambioEnTablaEventHandler

    ''' <summary>
    ''' This event, too, can be raised with no handler attached and nothing happens.
    ''' </summary>
    Public Event TengoUnSapo As TengoUnSapoEventHandler

End Class

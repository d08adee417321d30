Imports funGene.clsErrores.clsTrazaError

Imports System.Runtime.InteropServices
Imports funciones = funGene.Funciones

Imports funGene
Imports funGene.eTr

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Partial Class frmGrafico
    Inherits System.Windows.Forms.Form
    Implements funGene.funDeclara.IConNombre 'Tiene que ser añadido a mano (para que pueda manejar las ventanas hijo)
    Implements funDeclara.IConGrafico

#Region " Windows Form Designer generated code "

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
        Finally
            ' The base Form must always be disposed so it releases its window handle and child
            ' controls. Any cleanup added to the Try block must keep this call in the Finally.
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region
#Region "Declaraciones de variables"

    'Tabla que contiene las escalas elementales del zoom y los distintos cambios de centro

    'o el redimensionado de una ventana del predominio

#End Region

#Region "Eventos"

#End Region

End Class

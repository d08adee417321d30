' Declares the menu strip, tool strip, label, a shared form reference and a chart object that
' other parts of this partial form class use.
Imports funGene.modEstacion
Imports funGene.modTipos
Imports funGene.modFechas

Imports funGene.funDeclara
Imports braraZo
Imports funGene.modRegistro
Imports funGDI
Imports funGene.modSerieDatos

Imports funSuiteCH
Imports funGDI.funGDI

Imports funTrasero.frmDepuraSerie.NodosDepuraSerie
Imports funTrasero.modDatos
Imports funTrasero.modNodo

Partial Public Class frmDepuraSerie
    Inherits System.Windows.Forms.Form
    Implements funGene.funDeclara.IConNombre, funDeclara.IConGrafico

    Protected WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Public WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Public WithEvents lblUnis_1 As System.Windows.Forms.Label

    ''' <summary>
    ''' Shared, so every instance sees one slot; it stays Nothing until assigned.
    ''' </summary>
    Private Shared ChildInstance As frmDepuraSerie = Nothing

    ''' <summary>
    ''' WithEvents lets Handles clauses catch this object's events and rebinds them whenever the
    ''' field is reassigned.
    ''' </summary>
    Protected WithEvents miGrafico As clsGrafico

End Class

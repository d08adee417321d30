' Windows Forms designer declarations for a form that inherits braraZo.ctlFormRelleno. The form
' keeps a component container and disposes it before handing disposal to the base class. It
' declares its label and panel controls, and three private state fields, as class-level fields.
' The labels are grouped by a numeric suffix, from 13 to 24, plus a letter or role.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmNumCurva
    Inherits braraZo.ctlFormRelleno

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is disposed only on an explicit Dispose, when disposing is True, and
            ' only if it was created; it stays Nothing when no designer component needed it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Because this call sits in Finally, the base form still releases its handle and child
            ' controls even if disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach to these labels through Handles clauses. The groups are
    ''' uneven: group 13 has Dato A to C, Pend and Uso, group 14 has Dato A and B with Pend, and
    ''' groups 22 and 24 have only Dato A and Pend.
    ''' </summary>
    Friend WithEvents lblDato_13C As System.Windows.Forms.Label
    Friend WithEvents lblDato_14B As System.Windows.Forms.Label
    Friend WithEvents lblDato_13B As System.Windows.Forms.Label
    Friend WithEvents lblDato_14A As System.Windows.Forms.Label
    Friend WithEvents lblDato_13A As System.Windows.Forms.Label
    Friend WithEvents lblPend_14 As System.Windows.Forms.Label
    Friend WithEvents lblPend_13 As System.Windows.Forms.Label
    Friend WithEvents lblUso_13 As System.Windows.Forms.Label
    Friend WithEvents lblDato_18D As System.Windows.Forms.Label
    Friend WithEvents lblDato_18C As System.Windows.Forms.Label
    Friend WithEvents lblDato_18B As System.Windows.Forms.Label
    Friend WithEvents lblDato_18A As System.Windows.Forms.Label
    Friend WithEvents lblPend_18 As System.Windows.Forms.Label
    Friend WithEvents lblUso_18 As System.Windows.Forms.Label
    Friend WithEvents lblDato_17D As System.Windows.Forms.Label
    Friend WithEvents lblDato_17C As System.Windows.Forms.Label
    Friend WithEvents lblDato_17B As System.Windows.Forms.Label
    Friend WithEvents lblDato_17A As System.Windows.Forms.Label
    Friend WithEvents lblPend_17 As System.Windows.Forms.Label
    Friend WithEvents lblUso_17 As System.Windows.Forms.Label
    Friend WithEvents lblDato_22A As System.Windows.Forms.Label
    Friend WithEvents lblPend_22 As System.Windows.Forms.Label
    Friend WithEvents lblDato_21A As System.Windows.Forms.Label
    Friend WithEvents lblPend_21 As System.Windows.Forms.Label
    Friend WithEvents lblUso_21 As System.Windows.Forms.Label
    Friend WithEvents lblDato_20D As System.Windows.Forms.Label
    Friend WithEvents lblDato_20C As System.Windows.Forms.Label
    Friend WithEvents lblDato_20B As System.Windows.Forms.Label
    Friend WithEvents lblDato_20A As System.Windows.Forms.Label
    Friend WithEvents lblPend_20 As System.Windows.Forms.Label
    Friend WithEvents lblUso_20 As System.Windows.Forms.Label
    Friend WithEvents lblDato_19D As System.Windows.Forms.Label
    Friend WithEvents lblDato_19C As System.Windows.Forms.Label
    Friend WithEvents lblDato_19B As System.Windows.Forms.Label
    Friend WithEvents lblDato_19A As System.Windows.Forms.Label
    Friend WithEvents lblPend_19 As System.Windows.Forms.Label
    Friend WithEvents lblUso_19 As System.Windows.Forms.Label
    Friend WithEvents lblDato_24A As System.Windows.Forms.Label
    Friend WithEvents lblPend_24 As System.Windows.Forms.Label
    Friend WithEvents lblDato_23A As System.Windows.Forms.Label
    Friend WithEvents lblPend_23 As System.Windows.Forms.Label
    Friend WithEvents lblUso_23 As System.Windows.Forms.Label
    ''' <summary>
    ''' The lblTitu labels below are declared beside this panel; the fields alone do not show which
    ''' controls the panel contains.
    ''' </summary>
    Friend WithEvents panTitulos As System.Windows.Forms.Panel
    Friend WithEvents lblTitu_33 As System.Windows.Forms.Label
    Friend WithEvents lblTitu_34 As System.Windows.Forms.Label
    Friend WithEvents lblTitu_32 As System.Windows.Forms.Label
    Friend WithEvents lblTitu_31 As System.Windows.Forms.Label
    Friend WithEvents lblTitu_3 As System.Windows.Forms.Label
    Friend WithEvents lblTitu_2 As System.Windows.Forms.Label
    Friend WithEvents lblTitu_1 As System.Windows.Forms.Label
    Friend WithEvents panResalte As System.Windows.Forms.Panel

    ''' <summary>
    ''' Dim at class level makes these three fields Private, so other classes cannot reach them.
    ''' They begin as False, False and 0 until code assigns them.
    ''' </summary>
    Dim _soyNumCurva As Boolean
    Dim bMeMeto As Boolean
    Dim nNC As Int32

End Class

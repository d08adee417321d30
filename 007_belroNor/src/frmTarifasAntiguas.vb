' Declares a Windows Forms form as a partial class: text boxes, labels, panels and tool strip
' items as WithEvents fields, plus a page settings field, a file object field and two public
' events. With Option Strict Off, implicit narrowing conversions and late binding compile. For
' example, assigning a text box's String Text to a Double converts at run time and throws
' InvalidCastException if the text is not numeric. Option Explicit On still requires every
' variable to be declared.
Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTarifasAntiguas
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets any handler with a Handles clause naming one of these fields attach to the
    ''' control that the field holds. Assigning a different control to the field moves those
    ''' handlers to the new control.
    ''' </summary>
    Friend WithEvents txtTarifaBaja_328 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_326 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_312 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaBaja_311 As System.Windows.Forms.TextBox
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents txtDatos_3 As System.Windows.Forms.TextBox
    Friend WithEvents Label174 As System.Windows.Forms.Label
    ''' <summary>
    ''' A Panel is a container, so controls added to its Controls collection move and hide together
    ''' with it.
    ''' </summary>
    Friend WithEvents Panel_33 As System.Windows.Forms.Panel
    Friend WithEvents Label128 As System.Windows.Forms.Label
    Friend WithEvents Label129 As System.Windows.Forms.Label
    Friend WithEvents Label130 As System.Windows.Forms.Label
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents Label132 As System.Windows.Forms.Label
    Friend WithEvents Label170 As System.Windows.Forms.Label
    Friend WithEvents Label171 As System.Windows.Forms.Label
    Friend WithEvents Label172 As System.Windows.Forms.Label
    ''' <summary>
    ''' These text boxes are declared separately from the TextBox fields above, so code reaching
    ''' them by name must use these exact field names.
    ''' </summary>
    Friend WithEvents txtReactiva_314 As System.Windows.Forms.TextBox
    Friend WithEvents txtReactiva_312 As System.Windows.Forms.TextBox
    Friend WithEvents txtReactiva_313 As System.Windows.Forms.TextBox
    Friend WithEvents txtReactiva_311 As System.Windows.Forms.TextBox
    Friend WithEvents Label173 As System.Windows.Forms.Label
    Friend WithEvents Panel_32 As System.Windows.Forms.Panel
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents Label116 As System.Windows.Forms.Label
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents txtTarifaAlta_317 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_320 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_313 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_316 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_312 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_315 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_319 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_311 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_327 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_323 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_325 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_321 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_326 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_324 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_328 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_322 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_318 As System.Windows.Forms.TextBox
    Friend WithEvents txtTarifaAlta_314 As System.Windows.Forms.TextBox
    Friend WithEvents Label118 As System.Windows.Forms.Label
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents Label123 As System.Windows.Forms.Label
    Friend WithEvents Label124 As System.Windows.Forms.Label
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents Label127 As System.Windows.Forms.Label
    ''' <summary>
    ''' Tool strip buttons raise Click, which handlers reach through WithEvents. Separators only
    ''' group the buttons visually.
    ''' </summary>
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
#End Region

    ''' <summary>
    ''' Dim at class level makes this field Private. It stays Nothing until a PageSettings instance
    ''' from System.Drawing.Printing is assigned, so reading its members before then throws
    ''' NullReferenceException.
    ''' </summary>
    Dim PageSettingsImagen As Printing.PageSettings

    ''' <summary>
    ''' Holds a funGene.clsArchivo object for this form instance. It is Nothing until assigned.
    ''' </summary>
    Private _archivoTarifas As funGene.clsArchivo

    ''' <summary>
    ''' Subscribers attach through AddHandler or a Handles clause. RaiseEvent with no subscribers
    ''' does nothing, so the form can raise this event whether or not anyone listens.
    ''' </summary>
    Public Event CambiaFicheroTarifas As CambiaFicheroTarifasEventHandler

    ''' <summary>
    ''' Raised through RaiseEvent like the event above. The handler's signature is fixed by
    ''' MuestraAyudaEventHandler, so every subscriber must match that delegate.
    ''' </summary>
    Public Event MuestraAyuda As MuestraAyudaEventHandler

End Class

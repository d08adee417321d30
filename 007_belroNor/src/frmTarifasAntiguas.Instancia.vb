' Keeps one shared, reusable window for editing old tariffs, holds the tariff file object it is
' given after passing it through clonaClase, and can write the window's text boxes back to that
' file. Instance creates the window or reuses the existing one, while the constructor and the
' ArchivoTarifas property store the clonaClase result. GrabaCadena then joins the field values
' with "|" into one string, encrypts it and overwrites the file at _archivoTarifas.NombreCompleto.
Partial Public Class frmTarifasAntiguas
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"
    ''' <summary>
    ''' Shared across all callers, so at most one undisposed window is kept at a time.
    ''' </summary>
    Private Shared ChildInstance As frmTarifasAntiguas = Nothing

    ''' <summary>
    ''' When an undisposed window already exists, lasTarifas is ignored and that window keeps the
    ''' tariff object it already had.
    ''' </summary>
    Public Overloads Shared Function Instance(ByVal lasTarifas As funGene.clsArchivo) As frmTarifasAntiguas
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then

            ChildInstance = New frmTarifasAntiguas(lasTarifas)
        End If

        ChildInstance.BringToFront()

        Return ChildInstance

    End Function

    Private modificado As Boolean = False
    Private sFormato As String = "#,###,##0.000000"

#End Region

    ''' <summary>
    ''' Stores the result of clonaClase instead of the argument itself.
    ''' </summary>
    Public Sub New(ByVal lasTarifas As funGene.clsArchivo)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        _archivoTarifas = lasTarifas.clonaClase

    End Sub

#Region "Propiedades"

    ''' <summary>
    ''' The setter runs value.clonaClase as the constructor does, so assigning Nothing throws
    ''' NullReferenceException.
    ''' </summary>
    Public Property ArchivoTarifas() As funGene.clsArchivo
        Get
            Return _archivoTarifas
        End Get
        Set(ByVal value As funGene.clsArchivo)
            _archivoTarifas = value.clonaClase
        End Set
    End Property
#End Region

#Region "Rutinas"

    ''' <summary>
    ''' Writes three groups, each made of one txtDatos field, 18 low tariffs, 18 high tariffs and 4
    ''' reactive values, which is 41 fields per group, then txtDatos_3, for 124 fields in all, each
    ''' followed by "|".
    ''' </summary>
    Private Sub GrabaCadena()
        Dim sDatos As String
        Dim sw As System.IO.StreamWriter
        Dim sCadena As String, sPrefijo As String
        Dim i As Integer
        sCadena = "version 3.2"

        sCadena = sCadena & Trim(txtDatos_0.Text) & "|"

        sPrefijo = "txtTarifaBaja_"
        ' The loop runs from 111 to 128 inclusive, so 18 boxes are read, found by name through
        ' tabcontrol2, tabpage3 and Panel_11. A renamed or missing box makes Controls return
        ' Nothing, and reading its Text then throws.
        For i = 111 To 128
            sCadena = sCadena & funGene.funCadenas.CambiaComita2(DirectCast(Me.Controls("tabcontrol2").Controls("tabpage3").Controls("Panel_11").Controls(sPrefijo & i.ToString), System.Windows.Forms.TextBox).Text) & "|"
        Next
        sPrefijo = "txtTarifaAlta_"
        For i = 111 To 128
            sCadena = sCadena & funGene.funCadenas.CambiaComita2(DirectCast(Me.Controls("tabcontrol2").Controls("tabpage3").Controls("Panel_12").Controls(sPrefijo & i.ToString), System.Windows.Forms.TextBox).Text) & "|"
        Next
        sCadena = sCadena & funGene.funCadenas.CambiaComita2(txtReactiva_111.Text) & "|"
        sCadena = sCadena & funGene.funCadenas.CambiaComita2(txtReactiva_112.Text) & "|"
        sCadena = sCadena & funGene.funCadenas.CambiaComita2(txtReactiva_113.Text) & "|"
        sCadena = sCadena & funGene.funCadenas.CambiaComita2(txtReactiva_114.Text) & "|"

        sCadena = sCadena & Trim(txtDatos_1.Text) & "|"

        sPrefijo = "txtTarifaBaja_"
        ' Same pattern for the second group, using tabpage4 and boxes 211 to 228.
        For i = 211 To 228
            sCadena = sCadena & funGene.funCadenas.CambiaComita2(DirectCast(Me.Controls("tabcontrol2").Controls("tabpage4").Controls("Panel_21").Controls(sPrefijo & i.ToString), System.Windows.Forms.TextBox).Text) & "|"
        Next
        sPrefijo = "txtTarifaAlta_"
        For i = 211 To 228
            sCadena = sCadena & funGene.funCadenas.CambiaComita2(DirectCast(Me.Controls("tabcontrol2").Controls("tabpage4").Controls("Panel_22").Controls(sPrefijo & i.ToString), System.Windows.Forms.TextBox).Text) & "|"
        Next
        sCadena = sCadena & funGene.funCadenas.CambiaComita2(txtReactiva_211.Text) & "|"
        sCadena = sCadena & funGene.funCadenas.CambiaComita2(txtReactiva_212.Text) & "|"
        sCadena = sCadena & funGene.funCadenas.CambiaComita2(txtReactiva_213.Text) & "|"
        sCadena = sCadena & funGene.funCadenas.CambiaComita2(txtReactiva_214.Text) & "|"

        sCadena = sCadena & Trim(txtDatos_2.Text) & "|"

        sPrefijo = "txtTarifaBaja_"
        ' Same pattern for the third group, using tabpage5 and boxes 311 to 328.
        For i = 311 To 328
            sCadena = sCadena & funGene.funCadenas.CambiaComita2(DirectCast(Me.Controls("tabcontrol2").Controls("tabpage5").Controls("Panel_31").Controls(sPrefijo & i.ToString), System.Windows.Forms.TextBox).Text) & "|"
        Next
        sPrefijo = "txtTarifaAlta_"
        For i = 311 To 328
            sCadena = sCadena & funGene.funCadenas.CambiaComita2(DirectCast(Me.Controls("tabcontrol2").Controls("tabpage5").Controls("Panel_32").Controls(sPrefijo & i.ToString), System.Windows.Forms.TextBox).Text) & "|"
        Next
        sCadena = sCadena & funGene.funCadenas.CambiaComita2(txtReactiva_311.Text) & "|"
        sCadena = sCadena & funGene.funCadenas.CambiaComita2(txtReactiva_312.Text) & "|"
        sCadena = sCadena & funGene.funCadenas.CambiaComita2(txtReactiva_313.Text) & "|"
        sCadena = sCadena & funGene.funCadenas.CambiaComita2(txtReactiva_314.Text) & "|"

        ' The last txtDatos field has no tariff block after it.
        sCadena = sCadena & Trim(txtDatos_3.Text) & "|"

        sCadena = sCadena & "@@@"
        ' The whole string, including the trailing "@@@", is encrypted as one block.
        sDatos = funGene.funGene.EncryptString("electromecanica", sCadena, 1)
        ' Passing False means the file is overwritten, not appended to, using the system default
        ' encoding.
        sw = New System.IO.StreamWriter(_archivoTarifas.NombreCompleto, False, System.Text.Encoding.Default)
        sw.Write(sDatos)
        sw.Close()
    End Sub

#End Region
End Class

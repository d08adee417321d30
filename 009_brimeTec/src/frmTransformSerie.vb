' A dialog shows a source time series next to the date range of a graph layer, and lets the user
' set a multiplicative coefficient, a destination name and units. The constructor stores the
' series, graph, type and coefficient, and chooses whether units are typed in a text box or picked
' from a combo. The Load handler then fills the fields. After an accept or cancel button hides the
' form, the caller reads the edited values through the read-only properties.
Imports funGene
Imports funGene.funValidaTeclas
Imports funTrasero
Imports funTrasero.funDeclara
Imports funHidro.funHidro

Public Class frmTransformSerie

#Region " Campos "

    Private miGrafo As clsCapaGrafo
    Private miSerie As clsSerieDatosTempo
    Private miTipoSerie As Tipo_Serie_Temporal
    ''' <summary>
    ''' Starts with the constructor value and changes only when the coefficient box loses focus, so
    ''' MiCoeficiente returns the last clamped value.
    ''' </summary>
    Private nCoef As Single

#End Region

#Region " Propiedades "

    Public ReadOnly Property MiCoeficiente() As Single
        Get
            Return nCoef
        End Get
    End Property

    Public ReadOnly Property SerieNombre() As String
        Get
            Return txtDatos_8.Text
        End Get
    End Property

    ''' <summary>
    ''' Always reads the text box, even when it is hidden behind the combo, because every combo
    ''' selection copies its text here.
    ''' </summary>
    Public ReadOnly Property SerieUnidades() As String
        Get
            Return txtDatos_10.Text
        End Get
    End Property

#End Region

    Public Sub New(ByVal _grafo As clsCapaGrafo, ByVal _serie As clsSerieDatosTempo, _
                   ByVal _tipoSerie As Tipo_Serie_Temporal, ByVal _coef As Single, _
                   Optional ByVal aUnidades As ArrayList = Nothing)

        ' Esta llamada es exigida por el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        miGrafo = _grafo
        miSerie = _serie
        ' A zero type is treated as not given, so the series' own type is used instead.
        miTipoSerie = If(_tipoSerie = 0, _serie.TipoSerieTemporal, _tipoSerie)
        nCoef = _coef

        ' A non-empty units list swaps the text box for the combo. Its first item is preselected
        ' and copied into the text box, so SerieUnidades has a value before the user touches
        ' anything.
        If Not aUnidades Is Nothing AndAlso aUnidades.Count > 0 Then
            cmbDatos_1.Visible = True
            txtDatos_10.Visible = False
            Dim sUni As String

            cmbDatos_1.Items.Clear()
            For Each sUni In aUnidades
                cmbDatos_1.Items.Add(sUni)
            Next

            cmbDatos_1.SelectedIndex = 0
            txtDatos_10.Text = cmbDatos_1.Text
        Else
            cmbDatos_1.Visible = False
            txtDatos_10.Visible = True
            txtDatos_10.Text = _serie.Unidades
        End If
    End Sub

    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
                BAceptar_1.Click, _
                BAceptar_0.Click

        Dim boton As Button = CType(sender, Button)
        ' The numeric index parsed from the button name decides the outcome: 1 gives OK and any
        ' other index gives Cancel.
        Dim nBoton As Integer = funMisce.getIndex(boton.Name)
        Dim Correcto As Boolean = True

        If nBoton = 1 Then
            If Correcto = False Then Exit Sub
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        ' Hiding instead of closing keeps the controls alive, so the caller can still read the
        ' properties after ShowDialog returns.
        Me.Hide()

    End Sub

    Private Sub cmbDatos_1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
                cmbDatos_1.SelectedIndexChanged

        txtDatos_10.Text = cmbDatos_1.Text
    End Sub

    Private Sub frmTransformSerie_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Transformación de la serie " & miSerie.Nombre

        txtDatos_0.Text = miSerie.Nombre
        txtDatos_0.ReadOnly = True
        txtDatos_1.Text = miSerie.TipoSerieTemporal.ToString
        txtDatos_1.ReadOnly = True
        txtDatos_2.Text = miSerie.Unidades
        txtDatos_2.ReadOnly = True
        txtDatos_3.Text = Format(miSerie.FechaInicio, "MM/yyyy")
        txtDatos_3.ReadOnly = True
        ' The end month is taken from the entry at position NumeroDatos of the series.
        txtDatos_4.Text = Format(miSerie.Index(miSerie.NumeroDatos), "MM/yyyy")
        txtDatos_4.ReadOnly = True
        txtDatos_5.Text = miSerie.NumeroDatos
        txtDatos_5.ReadOnly = True
        txtDatos_6.Text = miSerie.NumeroDatosBuenos
        txtDatos_6.ReadOnly = True
        txtDatos_7.Text = nCoef
        txtDatos_7.ReadOnly = False
        txtDatos_8.Text = miSerie.Nombre
        txtDatos_8.ReadOnly = False
        txtDatos_9.Text = miTipoSerie.ToString
        txtDatos_9.ReadOnly = True

        ' Load runs after the constructor, so the combo is already filled. If the series' units
        ' match an item, that item is selected, and the change handler copies it into txtDatos_10.
        ' Otherwise the first item stays selected.
        If cmbDatos_1.Visible AndAlso miSerie.Unidades <> "" Then
            Dim sUni As String

            For Each sUni In cmbDatos_1.Items
                If sUni = miSerie.Unidades Then
                    cmbDatos_1.SelectedItem = sUni
                End If
            Next
        End If

        txtDatos_10.ReadOnly = False
        txtDatos_11.Text = Format(miGrafo.FechaInicio, "MM/yyyy")
        txtDatos_11.ReadOnly = True
        txtDatos_12.Text = Format(miGrafo.FechaFinal, "MM/yyyy")
        txtDatos_12.ReadOnly = True
        ' The interval count and the good-data count are both limited to the graph's start and end
        ' dates, so the user can compare the source's coverage with the destination period.
        Dim nIntervalos As Integer = numeroIntervalos(miGrafo)
        txtDatos_13.Text = CType(nIntervalos, String)
        txtDatos_13.ReadOnly = True
        txtDatos_14.Text = (miSerie.obtenerNumeroDatosBuenos(miGrafo.FechaInicio, miGrafo.FechaFinal)).ToString
        txtDatos_14.ReadOnly = True

        Label13.Text = "Para pasar los valores de la serie origen a la destino con restricciones de fecha." & vbCrLf & _
                       "Ojo: si la serie origen no abarca la destino o si esta contiene valores nulos, la serie no se dará por buena." & vbCrLf & _
                       "El coeficiente de transformación es un factor multiplicativo que se aplica a los valores de la serie origen."
    End Sub

    Private Sub txtDatos_7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
                txtDatos_7.KeyPress

        ' Keystrokes are filtered through LimitaTeclas with the numbers-only restriction.
        e = LimitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
    End Sub

    Private Sub txtDatos_7_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
                txtDatos_7.LostFocus

        Dim txtBox As TextBox = CType(sender, TextBox)

        ' Clamps the coefficient to the range 0.0001 to 1000 before storing it. For example, "0"
        ' becomes 0.0001, "2500" becomes 1000, and "1.5" is kept as it is.
        If CSng(funExtensiones.ToNumber(txtBox.Text)) < 0.0001 Then
            txtBox.Text = 0.0001
        End If

        If CSng(funExtensiones.ToNumber(txtBox.Text)) > 1000 Then
            txtBox.Text = 1000
        End If

        nCoef = CType(txtBox.Text, Single)
    End Sub

    Private Sub txtDatos_7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
                txtDatos_7.TextChanged

    End Sub
End Class

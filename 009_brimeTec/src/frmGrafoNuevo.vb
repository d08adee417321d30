''' <summary>
''' A dialog that edits the clsCapaGrafo given to the constructor, which the caller reads back
''' through Grafo. Load sets bMeMeto and fills the controls from the object, and switching the type
''' option refreshes them. When getIndex returns 1 for the clicked button, the name and date range
''' are checked and then written into the object with the unit, time treatment and rounded dates,
''' and the result is OK. Otherwise the result is Cancel. Closing is refused unless a button handler
''' has set bCerrarForm.
''' </summary>
Public Class frmGrafoNuevo
  Private _miGrafo As clsCapaGrafo
  ''' <summary>
  ''' Stays False until Load, so handlers fired while the controls are being built do nothing.
  ''' </summary>
  Private bMeMeto As Boolean
  Private bCerrarForm As Boolean = False
  Public ReadOnly Property Grafo() As clsCapaGrafo
    Get
      Return _miGrafo
    End Get
  End Property
  Public Sub New(ByVal eseGrafo As clsCapaGrafo)

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    _miGrafo = eseGrafo

  End Sub
  Private Sub actualizaForm()
    Const sFormatoFechaDefecto As String = "MM/yyyy"
    If Not bMeMeto Then Exit Sub

    DateTimePicker1.Format = DateTimePickerFormat.Custom

    DateTimePicker1.CustomFormat = sFormatoFechaDefecto
    DateTimePicker2.Format = DateTimePickerFormat.Custom

    DateTimePicker2.CustomFormat = sFormatoFechaDefecto
    ' Choosing the second type overwrites the object's dates with January 2011 and 1/1/2011 plus
    ' 11 months, which is December 2011.
    If optTipo_2.Checked Then
      With _miGrafo
        .FechaInicio = New Date(2011, 1, 1)
        .FechaFinal = DateAdd(DateInterval.Month, 11, .FechaInicio)
      End With
    End If

    GroupBox1.Enabled = optTipo_1.Checked

    txtDatos_0.Text = _miGrafo.Nombre
    DateTimePicker1.Value = _miGrafo.FechaInicio
    DateTimePicker2.Value = _miGrafo.FechaFinal

  End Sub
  Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
    Dim Index As Integer
    Dim cmdBoton As Button
    Dim bTodoOK As Boolean
    cmdBoton = CType(sender, Button)
    Index = funGene.funMisce.getIndex(cmdBoton.Name)
    bTodoOK = True

    If Index = 1 Then
      If Trim(txtDatos_0.Text) = "" Then bTodoOK = False
      ' Equal dates are rejected too; when a check fails the handler just returns and the dialog
      ' stays open.
      If DateTimePicker1.Value >= DateTimePicker2.Value Then bTodoOK = False

      ' grabamos los datos
      If Not bTodoOK Then Exit Sub
      ' rellenamos los campos:
      _miGrafo.Nombre = txtDatos_0.Text
      ' IIf returns Object, so the enum needs CType.
      _miGrafo.Tipo_Grafo = CType(IIf(optTipo_1.Checked, funCapas.TipoGrafo.Ecologico, funCapas.TipoGrafo.Municipal), funCapas.TipoGrafo)
      If _miGrafo.Tipo_Grafo = funCapas.TipoGrafo.Ecologico Then
        _miGrafo.Unidad = "hm3"
        _miGrafo.TratamientoTemporal = funTrasero.funDeclara.Tratamiento_Temporal.mensual    'mensual
      Else
        _miGrafo.Unidad = "m3/h"
        _miGrafo.TratamientoTemporal = funTrasero.funDeclara.Tratamiento_Temporal.Anual    'anual
      End If
      ' The rounding uses the TratamientoTemporal set just above, so that must be assigned first;
      ' the start passes True and the end passes False.
      _miGrafo.FechaInicio = funTrasero.funTrasero.redondeaFecha(DateTimePicker1.Value, _miGrafo.TratamientoTemporal, True)
      _miGrafo.FechaFinal = funTrasero.funTrasero.redondeaFecha(DateTimePicker2.Value, _miGrafo.TratamientoTemporal, False)
      _miGrafo.FormatoFecha = funTrasero.funTrasero.formatoFecha(_miGrafo.TratamientoTemporal)

      ' Set before DialogResult because setting it on a modal form starts a close, which
      ' FormClosing cancels while the flag is False.
      bCerrarForm = True
      DialogResult = DialogResult.OK
    Else
      bCerrarForm = True
      DialogResult = DialogResult.Cancel
    End If
    Me.Hide()

  End Sub
  Private Sub cmdBuscar_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
  End Sub

  Private Sub DateTimePicker1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.LostFocus

    If Not bMeMeto Then Exit Sub
  End Sub

  Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged

  End Sub

  Private Sub frmProGrafo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
      e.Cancel = Not bCerrarForm
  End Sub

  Private Sub frmProGrafo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    bMeMeto = True
    actualizaForm()
  End Sub

  Private Sub optTipo_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optTipo_1.CheckedChanged, optTipo_2.CheckedChanged
    If Not bMeMeto Then Exit Sub
    actualizaForm()
  End Sub

  Private Sub txtDatos_0_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.LostFocus
    If Not bMeMeto Then Exit Sub
    ' Copies the name on focus loss, before any validation, so Cancel does not undo this change.
    _miGrafo.Nombre = txtDatos_0.Text

  End Sub
End Class

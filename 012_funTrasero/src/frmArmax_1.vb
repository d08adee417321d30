' A dialog that lets the user choose an independent and a dependent series from a project, a date
' period, three small integer parameters and a starting value, and then hands them back through
' read-only properties. The constructor clamps the incoming settings, and Load sets up the
' controls and fills both combos. Setting each combo's index runs its handler, which stores the
' chosen series and sets the dates or the starting value. Every edit calls DaButi to enable or
' disable Accept. Accept validates and copies the control values into the fields, and closing the
' window any other way goes through the cancel branch.
Imports funGene.funConstantes
Imports funGene.funMates
Imports funGDI.funRelleno
Imports funGene.funDeclara
Imports braraZo.funRecurso
Imports funGene.funCaracteres
Imports braraZo.funMensaje
Imports funGene.funExtensiones
Imports funGene.funMisce
Imports funGene.funValidaTeclas
Imports braraZo
Imports System.Drawing.Drawing2D
Imports System.Resources
Imports System.Globalization
Imports System.Threading

Public Class frmArmax_1

   Inherits braraZo.ctlFormRelleno

   ''' <summary>
   ''' Both button branches set this before DialogResult, so FormClosing does not call
   ''' BAceptar_Click again.
   ''' </summary>
   Private bCerrarForm As Boolean = False

#Region "Classes privadas"
   Private _miProyecto As clsProyectoTrasero
   Private _listaSerie As ArrayList
   Private nImpulso As Integer = 0
   Private nRespues As Integer = 0

   Private _miSerieInd As clsSerieDatosTempo
   Private _miSerieDep As clsSerieDatosTempo

   ''' <summary>
   ''' These hold the clamped constructor arguments. They are overwritten from the NumericUpDowns
   ''' only on Accept.
   ''' </summary>
   Private nParAuto As Byte
   Private nParExte As Byte
   Private nParMovi As Byte
   Private nValIn As Single

   ''' <summary>
   ''' The same bounds clamp the constructor arguments and become the NumericUpDown limits in Load,
   ''' so assigning the stored values to the controls stays within range.
   ''' </summary>
   Private nTope1Max As Integer
   Private nTope1Min As Integer
   Private nTope2Max As Integer
   Private nTope2Min As Integer
   Private nTope3Max As Integer
   Private nTope3Min As Integer
   ''' <summary>
   ''' These are the closed bounds for the starting value, used for clamping and by DaButi.
   ''' </summary>
   Private nTopeMax As Single
   Private nTopeMin As Single
#End Region

   Private sIdioma As String = "es-ES"

   ''' <summary>
   ''' The button captions come from shared constants, with "&amp;" added for a keyboard mnemonic.
   ''' The other captions are looked up in resources after the UI culture is set, and any failure is
   ''' reported through idiomaError.
   ''' </summary>
   Private Sub Establecer_Idioma()
      Try

         Me.BAceptar_1.Text = "&" + APLI_GENE_ITEM_ACEPTAR
         Me.BAceptar_0.Text = "&" + APLI_GENE_ITEM_CANCELAR

         Me.lblFecha_1.Text = APLI_GENE_ITEM_PREPOSI_DESDE.ToUpperFirst
         Me.lblFecha_2.Text = APLI_GENE_ITEM_PREPOSI_HASTA.ToUpperFirst

         Dim rm As New ResourceManager(GetType(frmArmax_1))
         ' This sets the culture for the whole UI thread, not only this form, and it must happen
         ' before the GetString calls so they resolve in sIdioma.
         Thread.CurrentThread.CurrentUICulture = New CultureInfo(sIdioma)

         Me.Text = rm.GetString("titulo")
         Me.GroupBox_1.Text = rm.GetString("periodo")
         Me.lblCombo_1.Text = rm.GetString("combo_1")
         Me.lblCombo_2.Text = rm.GetString("combo_2")
         Me.chkInfo_1.Text = rm.GetString("chkInfo_1")
         Me.chkInfo_2.Text = rm.GetString("chkInfo_2")
         Me.lblRotulo_3.Text = rm.GetString("label7")

         Me.GroupBox_2.Text = rm.GetString("parametros")
         Me.lblPara_1.Text = rm.GetString("label1")
         Me.lblPara_2.Text = rm.GetString("label2")
         Me.lblPara_3.Text = rm.GetString("label3")

      Catch
         idiomaError(sIdioma)
      End Try
   End Sub

#Region "Para el proyecto en curso"
   ''' <summary>
   ''' This returns the raw picker value, not the rounded date that Accept validates.
   ''' </summary>
   Public ReadOnly Property FechaIni() As Date
      Get
         Return Me.DateTimePicker_1.Value
      End Get
   End Property
   Public ReadOnly Property FechaFin() As Date
      Get
         Return Me.DateTimePicker_2.Value
      End Get
   End Property
#End Region

#Region "Para el informe"
   ''' <summary>
   ''' This is Nothing until a combo selection has run.
   ''' </summary>
   Public ReadOnly Property SerieIndependiente() As clsSerieDatosTempo
      Get
         Return _miSerieInd
      End Get
   End Property
   Public ReadOnly Property SerieDependiente() As clsSerieDatosTempo
      Get
         Return _miSerieDep
      End Get
   End Property
   Public ReadOnly Property SoloPositivos() As Boolean
      Get
         Return chkInfo_1.Checked
      End Get
   End Property
   Public ReadOnly Property Tipificacion() As Boolean
      Get
         Return chkInfo_2.Checked
      End Get
   End Property
   Public ReadOnly Property ValorIni() As Single
      Get
         Return nValIn
      End Get
   End Property

   Public ReadOnly Property ParamAutorregresivos() As Byte
      Get
         Return Me.nParAuto
      End Get
   End Property
   Public ReadOnly Property ParamExterno() As Byte
      Get
         Return Me.nParExte
      End Get
   End Property
   Public ReadOnly Property ParamMedMovil() As Byte
      Get
         Return Me.nParMovi
      End Get
   End Property

#Region "Constructor..."
   ''' <summary>
   ''' Lanzar un formulario de modelos Explicativos
   ''' </summary>
   ''' <remarks></remarks>
   Public Sub New(ByVal eseProyecto As clsProyectoTrasero, ByVal Impulso As Integer, ByVal Respuesta As Integer, ByVal ParAuto As Byte, ByVal ParExte As Byte, ByVal ParMovi As Byte, ByVal ValorIni As Single, ByVal SoloPosi As Boolean, ByVal Tipifi As Boolean, ByVal Topes() As Byte)
      ' Llamada necesaria para el diseñador.
      InitializeComponent()
      ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
      _miProyecto = eseProyecto
      ' The series list is read once here, and Load and DaButi both depend on it.
      _listaSerie = _miProyecto.EnumeraSeries
      nImpulso = Impulso
      nRespues = Respuesta

      _miSerieInd = Nothing
      _miSerieDep = Nothing

      nTope1Min = 1
      nTope1Max = 3
      ' Clamp into [1,3]; for example, ParAuto = 0 gives fMin(0,3) = 0, then fMax(1,0) = 1.
      nParAuto = fMax(nTope1Min, fMin(CInt(ParAuto), nTope1Max))

      nTope2Min = 0
      nTope2Max = 10
      nParExte = fMax(nTope2Min, fMin(CInt(ParExte), nTope2Max))

      nTope3Min = 0
      nTope3Max = 6
      nParMovi = fMax(nTope3Min, fMin(CInt(ParMovi), nTope3Max))

      nValIn = ValorIni

      nTopeMin = -1000000.0F
      nTopeMax = 1000000.0F

      ' Setting Checked can raise CheckedChanged before Load, but that only recomputes the Accept
      ' state, which Load recomputes anyway.
      chkInfo_1.Checked = SoloPosi
      chkInfo_2.Checked = Tipifi
   End Sub
#End Region

#End Region

   ''' <summary>
   ''' Accept is allowed only when the starting value is within ±1000000, one of the first two
   ''' parameters is above zero, the start date is earlier than the end date, the project has
   ''' series, and both series are chosen. The result also sets BAceptar_1.Enabled.
   ''' </summary>
   Public Function DaButi() As Boolean
      Dim bSalgo As Boolean

      bSalgo = InterCerrado(nTopeMin, nValIn, nTopeMax) And ((Me.NumericUpDown_1.Value > 0) Or (Me.NumericUpDown_2.Value > 0))

      If Me.DateTimePicker_1.Value >= Me.DateTimePicker_2.Value Then
         bSalgo = False
      End If
      If _listaSerie Is Nothing OrElse _listaSerie.Count <= 0 Then
         bSalgo = False
      End If
      If _miSerieInd Is Nothing Or _miSerieDep Is Nothing Then
         bSalgo = False
      End If

      Me.BAceptar_1.Enabled = bSalgo
      Return bSalgo
   End Function
   ''' <summary>
   ''' getIndex on the button name selects the branch: 1 accepts and any other index cancels. A
   ''' failed check leaves the form open through Exit Sub.
   ''' </summary>
   Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
      Dim Boton As Button = sender
      Dim nBoton As Integer = getIndex(Boton.Name)
      Dim Poner As Boolean = True

      Dim fFec01 As Date
      Dim fFec02 As Date

      fFec01 = DateTimePicker_1.Value
      fFec02 = DateTimePicker_2.Value
      If nBoton = 1 Then
         ' This rechecks everything DaButi checks. The date-order message below shows whatever
         ' DaButi returned, but each later message appears only if every earlier check passed, so
         ' at most one of them is shown.
         Poner = DaButi()

         If fFec01 >= fFec02 Then
            MsgBox(APLI_TRASERO_AVISO102, MsgBoxStyle.Exclamation)
            Poner = False
         End If
         ' The dates are rounded using the project's temporal treatment. The start date passes
         ' True and the end date passes False.
         fFec01 = redondeaFecha(fFec01, _miProyecto.TratamientoTemporal, True)
         fFec02 = redondeaFecha(fFec02, _miProyecto.TratamientoTemporal, False)

         ' AndAlso skips the series calls when Poner is already False, including when DaButi
         ' failed because a series is Nothing.
         If Poner AndAlso _miSerieInd.obtenerNumeroDatosMalos(fFec01, fFec02) > 0 Then
            MsgBox(APLI_TRASERO_AVISO5_3 + "." + vbCrLf + APLI_TRASERO_AVISO6_1 + " " + APLI_TRASERO_HERRA_60 + ".", MsgBoxStyle.Exclamation)
            Poner = False
         End If
         ' Both series must cover the whole rounded period.
         If Poner AndAlso (fFec01 < _miSerieInd.FechaInicio Or _miSerieInd.FechaFinal < fFec02) Then
            MsgBox(APLI_TRASERO_AVISO13 + "." + vbCrLf + APLI_TRASERO_AVISO6_1 + " " + APLI_TRASERO_HERRA_60 + ".", MsgBoxStyle.Exclamation)
            Poner = False
         End If
         If Poner AndAlso (fFec01 < _miSerieDep.FechaInicio Or _miSerieDep.FechaFinal < fFec02) Then
            MsgBox(APLI_TRASERO_AVISO15 + "." + vbCrLf + APLI_TRASERO_AVISO6_1 + " " + APLI_TRASERO_HERRA_60 + ".", MsgBoxStyle.Exclamation)
            Poner = False
         End If

         If Not Poner Then
            Exit Sub
         End If

         ' The Decimal values convert to Byte, and the control maximums (at most 10) fit.
         nParAuto = Me.NumericUpDown_1.Value
         nParExte = Me.NumericUpDown_2.Value
         nParMovi = Me.NumericUpDown_3.Value
         nValIn = Me.txtDatos_3.Text.ToNumber

         ' Set before DialogResult so that FormClosing does not run the cancel path a second time.
         ' The caller reads the results from the public properties after the dialog returns.
         Me.bCerrarForm = True
         Me.DialogResult = DialogResult.OK

      Else

         ' Cancel copies nothing from the controls, so the properties keep whatever the fields
         ' already hold.
         Me.bCerrarForm = True
         Me.DialogResult = DialogResult.Cancel
      End If
      ' Hide does not dispose the form, so properties that read chkInfo and the pickers still work
      ' for the caller.
      Me.Hide()
   End Sub
   Private Sub chkInfo_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInfo_1.CheckedChanged
      DaButi()
   End Sub
   Private Sub chkInfo_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInfo_2.CheckedChanged
      DaButi()
   End Sub
   Private Sub ComboBox_1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_1.SelectedIndexChanged
      Dim dato As vTipoDuploObjeto = ComboBox_1.SelectedItem

      ' The field stores the result of clonaClase on the series wrapped in the combo item.
      _miSerieInd = CType(dato.oDato, clsSerieDatosTempo).clonaClase

      ' The dates are clamped into the pickers' MinDate..MaxDate, because Value outside that range
      ' throws. Choosing an independent series resets the period to that series' span.
      DateTimePicker_1.Value = fMax(DateTimePicker_1.MinDate, fMin(_miSerieInd.FechaInicio, DateTimePicker_1.MaxDate))
      DateTimePicker_2.Value = fMax(DateTimePicker_2.MinDate, fMin(_miSerieInd.FechaFinal, DateTimePicker_2.MaxDate))
   End Sub
   Private Sub ComboBox_2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_2.SelectedIndexChanged
      Dim dato As vTipoDuploObjeto = ComboBox_2.SelectedItem

      _miSerieDep = CType(dato.oDato, clsSerieDatosTempo).clonaClase

      ' Choosing a dependent series replaces the starting value with buscaPrimerNoNulo's result,
      ' clamped to ±1000000. It updates both the text box and nValIn.
      Dim Valor As Single = buscaPrimerNoNulo(_miSerieDep, _miProyecto)

      Valor = fMax(nTopeMin, fMin(Valor, nTopeMax))
      Me.txtDatos_3.Text = Valor
      nValIn = Valor

      DaButi()
   End Sub
   ''' <summary>
   ''' Closing without a button, for example from the title bar, runs the cancel branch, which sets
   ''' DialogResult.Cancel.
   ''' </summary>
   Private Sub frmArmax_1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
      If Me.bCerrarForm = False Then
         Me.BAceptar_Click(Me.BAceptar_0, New System.EventArgs)
      End If
   End Sub
   Private Sub frmArmax_1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
      sIdioma = IdiomaDeLaLibreria
      Establecer_Idioma()
      ' This centres the form on the primary screen; for example, a 1920-wide screen and a
      ' 600-wide form give x = 660.
      Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)

      chkInfo_2.Enabled = False

      Me.DateTimePicker_1.Format = DateTimePickerFormat.Custom
      Me.DateTimePicker_1.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
      ' The bounds are set before Value, so the project dates are accepted.
      Me.DateTimePicker_1.MinDate = _miProyecto.FechaInicio
      Me.DateTimePicker_1.MaxDate = _miProyecto.FechaFinal

      Me.DateTimePicker_2.Format = DateTimePickerFormat.Custom
      Me.DateTimePicker_2.CustomFormat = formatoFecha(_miProyecto.TratamientoTemporal)
      Me.DateTimePicker_2.MinDate = _miProyecto.FechaInicio
      Me.DateTimePicker_2.MaxDate = _miProyecto.FechaFinal

      Me.DateTimePicker_1.Value = _miProyecto.FechaInicio
      Me.DateTimePicker_2.Value = _miProyecto.FechaFinal

      ' Minimum and Maximum are set before Value, so the stored parameter fits.
      Me.NumericUpDown_1.Minimum = nTope1Min
      Me.NumericUpDown_1.Maximum = nTope1Max
      Me.NumericUpDown_1.Increment = 1
      Me.NumericUpDown_1.Value = nParAuto
      Me.NumericUpDown_1.Enabled = True

      Me.NumericUpDown_2.Minimum = nTope2Min
      Me.NumericUpDown_2.Maximum = nTope2Max
      Me.NumericUpDown_2.Increment = 1
      Me.NumericUpDown_2.Value = nParExte
      Me.NumericUpDown_2.Enabled = True

      Me.NumericUpDown_3.Minimum = nTope3Min
      Me.NumericUpDown_3.Maximum = nTope3Max
      Me.NumericUpDown_3.Increment = 1
      Me.NumericUpDown_3.Value = nParMovi
      Me.NumericUpDown_3.Enabled = True

      ' With no series, the combos stay empty, both series stay Nothing, and DaButi keeps Accept
      ' disabled.
      If _listaSerie IsNot Nothing AndAlso _listaSerie.Count > 0 Then
         Me.ComboBox_1.Items.Clear()
         Dim nIndiceImpulso As Integer = 0
         Me.ComboBox_2.Items.Clear()
         Dim nIndiceRespuesta As Integer = 0
         Dim nIndice As Integer = 0
         For Each miSerie As clsSerieDatosTempo In _listaSerie
            Me.ComboBox_1.Items.Add(New vTipoDuploObjeto(miSerie, miSerie.Nombre))
            Me.ComboBox_2.Items.Add(New vTipoDuploObjeto(miSerie, miSerie.Nombre))
            ' Matching is done by IDE. With no match the index stays 0, so the first series is
            ' chosen, and with duplicates the last match wins.
            If miSerie.IDE = Me.nImpulso Then
               nIndiceImpulso = nIndice
            End If
            If miSerie.IDE = Me.nRespues Then
               nIndiceRespuesta = nIndice
            End If
            nIndice += 1
         Next
         If Me.ComboBox_1.Items.Count > 0 Then
            ' After Clear the index is -1, so this assignment changes it and raises
            ' SelectedIndexChanged, which loads the series.
            Me.ComboBox_1.SelectedIndex = nIndiceImpulso
         End If
         If Me.ComboBox_2.Items.Count > 0 Then
            Me.ComboBox_2.SelectedIndex = nIndiceRespuesta
         End If
      End If

      ' If the dependent handler ran, nValIn already equals the value it wrote, so the text and
      ' the field agree.
      Me.txtDatos_3.Text = nValIn.ToString
      DaButi()
   End Sub
   Private Sub NumericUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_1.ValueChanged, NumericUpDown_2.ValueChanged, NumericUpDown_3.ValueChanged
      DaButi()
   End Sub
   Private Sub txtDatos_3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_3.KeyPress
      ' Typing is limited to the numeric, decimal and minus keys that limitaTeclas allows.
      e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal_menos, "")
   End Sub
   Private Sub txtDatos_3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_3.LostFocus
      Dim Teja As TextBox = sender
      Dim Valor As Single
      ' The text is clamped but nValIn is not updated here, because Accept reads the text. For
      ' example, 2500000 is shown as 1000000.
      Valor = Teja.Text.ToNumber

      Valor = fMax(nTopeMin, fMin(Valor, nTopeMax))
      Teja.Text = Valor
      DaButi()
   End Sub


End Class

' Edits a clsProyectoTrasero through a dialog. On Load, the project's name, description, dates,
' temporal treatment and interval are copied into the controls, and Accept copies them back only
' after validation. DaButi is the shared check that enables Accept; the property setters and focus
' events call it. The radio buttons set nTratamiento, which drives the picker formats, the unit
' label and the date rounding done on focus loss and on Accept. Closing the window without a
' button is routed through the Cancel branch by way of bCerrarForm.
Option Strict Off
Option Explicit On

Imports funGene.funMates
Imports funGene.funDeclara
Imports funGene.funMisce
Imports funGene.funValidaTeclas
Imports funGene.funExtensiones

Public Class frmProProyecto
    Inherits braraZo.ctlFormRelleno

#Region " Windows Form Designer generated code "

#End Region

#Region "Declaraciones"
    ''' <summary>
    ''' Set once in the constructor and dereferenced in Load and Establecer_Idioma, so it must not
    ''' be Nothing; the object is changed in place, and only on Accept.
    ''' </summary>
    Private _Proyecto As clsProyectoTrasero
    ''' <summary>
    ''' Current temporal choice, seeded from the project in Load and then overwritten by the radio
    ''' buttons; it is written to the project only on Accept.
    ''' </summary>
    Private nTratamiento As Tratamiento_Temporal
    Private bCerrarForm As Boolean = False
    Private elToolTip As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' Only a default; Load replaces it with IdiomaDeLaLibreria before Establecer_Idioma reads it.
    ''' </summary>
    Dim sIdioma As String = "es-ES"
#End Region

#Region "Establecer_Idioma"
    Private Sub Establecer_Idioma()
        Try
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            lblFecha_1.Text = APLI_GENE_ITEM_PREPOSI_DESDE.ToUpperFirst
            lblFecha_2.Text = APLI_GENE_ITEM_PREPOSI_HASTA.ToUpperFirst

            optTipoDat_1.Text = EnumToString(Tratamiento_Temporal.diario)
            optTipoDat_2.Text = EnumToString(Tratamiento_Temporal.mensual)
            optTipoDat_3.Text = EnumToString(Tratamiento_Temporal.anual)
            optTipoDat_4.Text = EnumToString(Tratamiento_Temporal.año_hidro)

            Dim oResourceManager As New Resources.ResourceManager(GetType(frmProProyecto))
            ' Set after the ResourceManager is built but before any GetString call, so the lookups
            ' below resolve in sIdioma; this changes the UI culture of the whole thread, not only
            ' this form.
            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(sIdioma)

            Me.Text = APLI_GENE_AVISO12 & " " & _Proyecto.Nombre
            lblRotulo_0.Text = oResourceManager.GetString("nombre")
            ' Choose is 1-based, hence the +1: a numeric treatment of 1 selects the days label, 2
            ' months, and 3 and 4 both the years label; an index outside 1 to 5 makes Choose
            ' return Nothing, which CStr turns into an empty string.
            lblUnis_1.Text = CStr(Choose(_Proyecto.TratamientoTemporal + 1, "", APLI_TRASERO_UNIS_DIAS, APLI_TRASERO_UNIS_MESES, APLI_TRASERO_UNIS_AGNUS, APLI_TRASERO_UNIS_AGNUS))
            GroupBox1.Text = oResourceManager.GetString("periodo")
            GroupBox2.Text = oResourceManager.GetString("tipo")
        Catch
            idiomaError(sIdioma)
        End Try
    End Sub
#End Region


    Public Property FechaInicio() As Date
        Get
            FechaInicio = DateTimePicker_1.Value
        End Get
        Set(ByVal Value As Date)
            ' When InterCerrado returns False the value is dropped with no message, and the picker
            ' and button state stay as they were.
            If InterCerrado(#1/1/1900#, Value, #1/1/2100#) Then
                DateTimePicker_1.Value = Value
                DaButi()
            End If
        End Set
    End Property
    Public Property FechaFinal() As Date
        Get
            FechaFinal = DateTimePicker_2.Value
        End Get
        Set(ByVal Value As Date)
            If InterCerrado(#1/1/1900#, Value, #1/1/2100#) Then
                DateTimePicker_2.Value = Value
                DaButi()
            End If
        End Set
    End Property
    Public Property Nombre() As String
        Get
            Nombre = txtDatos_0.Text
        End Get
        Set(ByVal Value As String)
            ' Trim is called on Value, so passing Nothing raises an exception instead of clearing
            ' the box.
            txtDatos_0.Text = Value.Trim
            DaButi()
        End Set
    End Property
    Public ReadOnly Property Proyecto() As clsProyectoTrasero
        Get
            Proyecto = _Proyecto
        End Get
    End Property


    Public Sub New(ByVal eseProyecto As clsProyectoTrasero)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        _Proyecto = eseProyecto
    End Sub
    ''' <summary>
    ''' Returns the result and also applies it to the Accept button. Equal dates count as invalid: a
    ''' start and end of the same day give False, and so does a name of only spaces.
    ''' </summary>
    Public Function DaButi() As Boolean
        DaButi = True
        If Trim(txtDatos_0.Text) = "" Then DaButi = False
        If DateTimePicker_1.Value >= DateTimePicker_2.Value Then DaButi = False
        BAceptar_1.Enabled() = DaButi
    End Function
    ''' <summary>
    ''' Both buttons share this handler; the digit taken from the control name picks the branch, 1
    ''' for Accept and 0 for Cancel.
    ''' </summary>
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click
        Dim Boton As System.Windows.Forms.Button = CType(sender, System.Windows.Forms.Button)
        Dim Index As Integer = getIndex(Boton.Name)

        Dim bCrear As Boolean = True
        Dim nDFecha As Date = DateTimePicker_1.Value
        Dim nHFecha As Date = DateTimePicker_2.Value

        Select Case Index
            Case 1
                If Trim(txtDatos_0.Text) = "" Then
                    ' Pink background marks the empty name; the MouseDown handler on the box
                    ' restores the normal colour.
                    txtDatos_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
                    bCrear = False
                End If
                ' The order is checked on the raw picker values before rounding, so two dates that
                ' would round to the same period can still pass.
                If nDFecha >= nHFecha Then
                    MsgBox(APLI_TRASERO_AVISO102)
                    bCrear = False
                End If

                ' True marks the start of the range and False the end, the same convention the
                ' LostFocus handler uses with Index = 1.
                nDFecha = redondeaFecha(nDFecha, nTratamiento, True)
                nHFecha = redondeaFecha(nHFecha, nTratamiento, False)

                If bCrear Then
                    _Proyecto.Nombre = txtDatos_0.Text
                    _Proyecto.Descripcion = txtDatos_1.Text
                    _Proyecto.FechaInicio = nDFecha
                    _Proyecto.FechaFinal = nHFecha
                    _Proyecto.TratamientoTemporal = nTratamiento
                    ' Derived from the treatment chosen in this dialog rather than the project's
                    ' old one, so the stored format matches the stored treatment.
                    _Proyecto.FormatoFecha = formatoFecha(nTratamiento)
                    _Proyecto.Intervalo = NumericUpDown1.Value
                    ' Set before DialogResult on every path that leaves this handler, so FormClosing
                    ' does not run the cancel branch a second time. The invalid-input path exits
                    ' above without setting it, which keeps the dialog open.
                    bCerrarForm = True
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Else
                    Exit Sub
                End If
            ' Cancel leaves _Proyecto untouched; none of the edits are copied back.
            Case 0
                bCerrarForm = True
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End Select

        ' Reached after OK or Cancel but never after failed validation, which returns early.
        Me.Hide()
    End Sub
    Private Sub DateTimePicker_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker_1.LostFocus, DateTimePicker_2.LostFocus
        Dim DTPicker As System.Windows.Forms.DateTimePicker = CType(sender, System.Windows.Forms.DateTimePicker)
        Dim Index As Integer = getIndex(DTPicker.Name)
        Dim nFecha As Date = DTPicker.Value
        ' Picker _1 is the start date, so its rounding gets True; _2 gets False.
        DTPicker.Value = redondeaFecha(nFecha, nTratamiento, Index = 1)
        DaButi()
    End Sub
    Private Sub frmProProyecto_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' True only when a button already handled the close, so any other way of closing the
        ' window runs the Cancel branch exactly once and reports Cancel.
        If Not bCerrarForm Then
            BAceptar_Click(BAceptar_0, New System.EventArgs())
        End If
    End Sub
    Private Sub frmProProyecto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The language must be set before Establecer_Idioma, which builds the culture from
        ' sIdioma.
        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()

        Dim sFichero As String = _Proyecto.Archivo.NombreCompleto
        lblRotulo_2.Text = sFichero

        elToolTip = New System.Windows.Forms.ToolTip
        elToolTip.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        elToolTip.UseFading = True
        elToolTip.UseAnimation = True
        elToolTip.ShowAlways = True
        elToolTip.AutoPopDelay = 5000
        elToolTip.InitialDelay = 100
        elToolTip.ReshowDelay = 500
        elToolTip.SetToolTip(lblRotulo_2, _Proyecto.Archivo.NombreCompleto)


        ' Formats come from the project's stored treatment; later radio changes reformat both
        ' pickers.
        DateTimePicker_1.Format = DateTimePickerFormat.Custom
        DateTimePicker_1.CustomFormat = formatoFecha(_Proyecto.TratamientoTemporal)
        DateTimePicker_2.Format = DateTimePickerFormat.Custom
        DateTimePicker_2.CustomFormat = formatoFecha(_Proyecto.TratamientoTemporal)

        Me.Text = APLI_GENE_AVISO12 & " " & _Proyecto.Nombre

        txtDatos_0.Text = _Proyecto.Nombre
        txtDatos_1.Text = _Proyecto.Descripcion

        ' DateTimePicker rejects values outside its MinDate and MaxDate with an exception, so the
        ' project dates must lie within that range.
        DateTimePicker_1.Value = _Proyecto.FechaInicio
        DateTimePicker_2.Value = _Proyecto.FechaFinal

        nTratamiento = _Proyecto.TratamientoTemporal
        ' Setting Checked raises CheckedChanged, which writes nTratamiento and the picker formats
        ' again from the same value; a treatment matching no case leaves every option unchecked.
        Select Case nTratamiento
            Case Tratamiento_Temporal.diario
                optTipoDat_1.Checked = True
            Case Tratamiento_Temporal.mensual
                optTipoDat_2.Checked = True
            Case Tratamiento_Temporal.anual
                optTipoDat_3.Checked = True
            Case Tratamiento_Temporal.año_hidro
                optTipoDat_4.Checked = True
        End Select

        ' NumericUpDown throws if the stored interval lies outside its Minimum and Maximum.
        NumericUpDown1.Value = _Proyecto.Intervalo
        lblUnis_1.Text = CStr(Choose(_Proyecto.TratamientoTemporal + 1, "", APLI_TRASERO_UNIS_DIAS, APLI_TRASERO_UNIS_MESES, APLI_TRASERO_UNIS_AGNUS, APLI_TRASERO_UNIS_AGNUS))

        ' Sets the initial Accept state once every control has been filled.
        DaButi()
    End Sub
    Private Sub lblRotulo_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRotulo_2.Click
        ' Toggles a long path label. If it overflows the right edge, it is shifted so its right
        ' end sits 5 pixels inside; otherwise it returns to 15. For example, with a client width
        ' of 300 and a label width of 400, Left becomes -105, which shows the tail of the path.
        If lblRotulo_2.Right > Me.ClientSize.Width Then
            lblRotulo_2.Left = Me.ClientSize.Width - (lblRotulo_2.Width + 5)
        Else
            lblRotulo_2.Left = 15
        End If
    End Sub
    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
    End Sub
    Private Sub optTipoDat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTipoDat_4.CheckedChanged, optTipoDat_3.CheckedChanged, optTipoDat_2.CheckedChanged, optTipoDat_1.CheckedChanged
        Dim Boton As System.Windows.Forms.RadioButton = CType(sender, System.Windows.Forms.RadioButton)
        Dim Index As Integer = getIndex(Boton.Name)

        Select Case Index
            Case 1
                nTratamiento = Tratamiento_Temporal.diario
            Case 2
                nTratamiento = Tratamiento_Temporal.mensual
            Case 3
                nTratamiento = Tratamiento_Temporal.anual
            Case 4
                nTratamiento = Tratamiento_Temporal.año_hidro
        End Select

        ' Only the display format changes here; the current values are not re-rounded until the
        ' picker loses focus or Accept is pressed.
        DateTimePicker_1.CustomFormat = formatoFecha(nTratamiento)
        DateTimePicker_2.CustomFormat = formatoFecha(nTratamiento)

        lblUnis_1.Text = Choose(nTratamiento + 1, "", APLI_TRASERO_UNIS_DIAS, APLI_TRASERO_UNIS_MESES, APLI_TRASERO_UNIS_AGNUS, APLI_TRASERO_UNIS_AGNUS).ToString()
    End Sub
    ''' <summary>
    ''' Typing alone does not refresh the Accept button; the state is re-evaluated only when the box
    ''' loses focus.
    ''' </summary>
    Private Sub txtDatos_0_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_0.LostFocus
        DaButi()
    End Sub
    Private Sub txtDatos_0_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtDatos_0.MouseDown
        txtDatos_0.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Window)
    End Sub
End Class

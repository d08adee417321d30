' Dialog that lets the user pick an integer within a range while showing a data series name
' read-only, with title and caption chosen by the option code. The constructor stores the range,
' step and starting value. Load then sets the language and fills the spinner, and DaButi decides
' whether Accept is enabled. Accept copies the spinner value into the shared nVal and returns OK.
' Cancel or closing the window returns Cancel and leaves nVal unchanged.
#Region " Option"
Option Explicit On
Option Strict On
#End Region

Imports funGene.funDeclara
Imports funGene.funMates
Imports funGene.funMisce

Public Class frmMediasMov 
    
#Region " Declaraciones "
      '
      '
      Private bMeMeto As Boolean
      ''' <summary>
      ''' Lets FormClosing run the cancel path only when no button has already ended the dialog.
      ''' </summary>
      Private bCerrarForm As Boolean = False
      Private nOpc As Byte = 30
      '
      Private _miProyecto As clsProyectoTrasero
      Private _laSerie As clsSerieDatosTempo
      '
      Private nValMin As Integer
      Private nValMax As Integer
      Private nPaso As Integer = 1
      '
      Private sIdioma As String = "es-ES"
      ''' <summary>
      ''' Shared, so the last accepted value carries over to the next instance.
      ''' </summary>
      Private Shared nVal As Integer = 0
      '
#End Region

      Private Sub Establecer_Idioma()
         Try
            '
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            '
            Dim sConceptos As String
            Dim oResources As New System.Resources.ResourceManager(GetType(frmMediasMov))
            ' The UI culture is switched first so the ResourceManager lookups below return strings
            ' for sIdioma.
            System.Threading.Thread.CurrentThread.CurrentUICulture = _
                                       New System.Globalization.CultureInfo(sIdioma)
            '
            Select Case nOpc
                Case 30
                    Me.Text = oResources.GetString("titulo1")
                    ' Choose is 1-based, so TratamientoTemporal is shifted by one: 2 picks
                    ' APLI_TRASERO_UNIS_MESES, and 0 gives an empty prefix. A value outside 0..4
                    ' makes Choose return Nothing, so ToString throws and the Catch handles it.
                    sConceptos = Choose(CInt(_miProyecto.TratamientoTemporal) + 1, "", APLI_TRASERO_UNIS_DIAS, APLI_TRASERO_UNIS_MESES, APLI_TRASERO_UNIS_AGNUS, APLI_TRASERO_UNIS_AGNUS).ToString()
                    sConceptos &= " " & oResources.GetString("rotulo1")
                Case 31
                    Me.Text = oResources.GetString("titulo2")
                    sConceptos = oResources.GetString("rotulo2")
                Case 32
                    Me.Text = oResources.GetString("titulo3")
                    sConceptos = oResources.GetString("rotulo3")
                Case 40
                    Me.Text = oResources.GetString("titulo4")
                    sConceptos = oResources.GetString("rotulo4")
                Case Else
                    Me.Text = ""
                    sConceptos = ""
            End Select
            '
            Label3.Text = sConceptos
            lblRotulo_0.Text = oResources.GetString("nombre")
         Catch
            idiomaError(sIdioma)
         End Try
      End Sub


#Region " Propiedad "

      Public Property Valor() As Integer
         Get
            Return nVal
         End Get
         Set(ByVal Value As Integer)
            ' Clamps into the current range, so with a range of 2..50, setting 60 stores 50.
            nVal = fMax(nValMin, fMin(Value, nValMax))
         End Set
      End Property

#End Region

      Public Sub New(ByVal Opcion As Byte, _
                     ByVal eseProyecto As clsProyectoTrasero, _
                     ByVal esaSerie As clsSerieDatosTempo, _
                     ByVal ValMin As Integer, _
                     ByVal ValMax As Integer, _
                     ByVal Paso As Integer, _
                     ByVal Valor As Integer)
         MyBase.New()
         '
         ' Inicializaciones
         '
         InitializeComponent()
         nOpc = Opcion
         _miProyecto = eseProyecto
         _laSerie = esaSerie

         ' The bounds are ordered, so arguments (50, 2) still give the range 2..50.
         nValMin = fMin(ValMin, ValMax)
         nValMax = fMax(ValMin, ValMax)
         ' A shared value from an earlier dialog is kept when InterCerrado accepts it for this
         ' range; otherwise the passed Valor, clamped, replaces it. The step is then forced to 1
         ' or 2, so Paso 5 gives 2 and Paso 0 gives 1.
         If Not InterCerrado(Of Integer)(nValMin, nVal, nValMax) Then
            nVal = fMax(nValMin, fMin(Valor, nValMax))
         End If
         '
         nPaso = fMax(1, fMin(Paso, 2))
      End Sub

      ''' <summary>
      ''' Enables Accept only when nVal lies in nValMin..nValMax and nOpc is between 30 and 40.
      ''' </summary>
      Public Function DaButi() As Boolean
         Dim bSeguir As Boolean = True
         '
         bSeguir = (InterCerrado(Of Integer)(nValMin, nVal, nValMax) AndAlso _
         InterCerrado(Of Integer)(30, nOpc, 40))
         BAceptar_1.Enabled = bSeguir
         '
         Return bSeguir
      End Function
      '
      Private Sub BAceptar_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles _
                                 BAceptar_0.Click, BAceptar_1.Click
         Dim BAceptar As System.Windows.Forms.Button
         Dim Index As Integer
         Dim bSeguir As Boolean = True

         BAceptar = DirectCast(sender, System.Windows.Forms.Button)
         ' Index 1 means Accept; any other index takes the cancel path.
         Index = getIndex(BAceptar.Name)

         If Index = 1 Then
            '
            bSeguir = DaButi()
            ' In an invalid state the dialog stays open and nVal is untouched.
            If Not bSeguir Then Exit Sub
            '
            nVal = Convert.ToInt32(NumericUpDown_1.Value)
            ' Set before DialogResult so FormClosing does not run the cancel path again.
            bCerrarForm = True
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
         Else
            bCerrarForm = True
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
         End If
         ' Hiding rather than disposing lets the caller still read Valor afterwards.
         Me.Hide()
      End Sub

      Private Sub frmMediasMov_FormClosing(ByVal sender As Object, _
                                           ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                           Handles MyBase.FormClosing
         ' Closing from the title bar goes through the cancel button handler, which sets
         ' bCerrarForm and a Cancel result.
         If Not bCerrarForm Then BAceptar_Click(BAceptar_0, New System.EventArgs)
      End Sub


      Private Sub frmMediasMov_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
         Dim nValor As Integer
         '
         sIdioma = IdiomaDeLaLibreria
         ' sIdioma must be set before this call, because Establecer_Idioma builds its culture from
         ' it.
         Establecer_Idioma()
         '
         Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)
         '
         txtDatos_0.ReadOnly = True
         txtDatos_0.Text = _laSerie.Nombre
         '
         NumericUpDown_1.Minimum = nValMin
         NumericUpDown_1.Maximum = nValMax
         ' NumericUpDown rejects a Value outside Minimum..Maximum, so the value is clamped first:
         ' nVal 80 with a range of 2..50 shows 50.
         nValor = fMax(nValMin, fMin(nVal, nValMax))
         NumericUpDown_1.Value = nValor
         NumericUpDown_1.Increment = nPaso
         ' Sets the starting enabled state of Accept.
         DaButi()
      End Sub
End Class

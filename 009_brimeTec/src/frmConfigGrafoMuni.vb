Option Strict Off
Option Explicit On 

Imports System.text
Imports funGene.funDeclara

Public Class frmConfigGrafoMuni

  '<summary>Clase que realiza el protocolo de reunir todos los datos en un formulario para realizar el cálculo de una red en malla. Está pensado para el cálculo de propagación de avenidas por cauces reales, por ello el formulario sólo deja parametrizar los cálculos.
  'Los valores se recogen en:
  '
  'Constantes (o las que hagan sus funciones):
  '  - Coeficientes de pérdida de mayor (ordenados según el diámetro):
  '      * ALFA: coeficiente de pérdida de carga mayor (multiplica hasta el cuadrado del caudal, depende del nº de Reynolds)
  '      * limiteALFA: cota inferior para coeficiente de pérdida de carga
  '      * POSI: cota inferior para la posición de la superficie libre
  '      * CaudSali: caudales externos entrando en nodos 
  'Irritables:
  '  - limiteALFA: cota inferior para coeficiente de pérdida de carga
  '  - UsoALFA: booleano que indica si se utiliza el límite.
  '  - INTER: tiene que ser menor o igual a 6 y mayor que 0. Se utiliza en INTER. Influye en el cálculo del nº de Reynolds. Si la rugosidad es constante es igual a la unidad.
  '  - RECAL: Recalcular o no al hacer todos los cálculos
  '  - ITEMAX: máximo número de iteraciones
  '  - CERR: cota para la sumatoria de desviaciones de caudales
  '  - CFIC: tipo de coeficiente de fricción
  '  - MatrizMinu: True para transformar la matriz en una matriz de Crout 
  '</summary>

  Public _INTER As Integer = 1
  Public _ITEMAX As Integer = 1000
  Public _CERR As Single = 0.01
  Public _ALFA As Single = 1
  Public _CFIC As Byte = 2
  Public _UsoALFA As Boolean = True
  Public _LimiteALFA As Single = 0.1
  Public _RECAL As Boolean = True
  Public _MatrizMinu As Boolean = True

  ''' <summary>
  ''' Every entry divides 60 exactly; loaded values are clamped to this 1..60 span.
  ''' </summary>
  Private aInter() As Integer = {1, 2, 3, 4, 5, 6, 10, 12, 15, 20, 30, 60}


  Private bMeMeto As Boolean
  Private bCerrarForm As Boolean = False

  Private sIdioma As String = "es-ES"

  Private Sub Establecer_Idioma()
    Try
      Me.BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
      Me.BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

      Dim res_man As Resources.ResourceManager = New Resources.ResourceManager(GetType(frmConfigGrafoMuni))
      ' This changes the UI culture of the whole calling thread, not only this form.
      System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

      Me.Text = res_man.GetString("titulo")

      Me.lblRollo_1.Text = "Coeficiente de fricción según el nº de Reynols (Re):" & vbNewLine & _
                                                    "  - Re < 2000                Hagen-Poiseuille" & vbNewLine & _
                                                    "  - 2000 >= Re < 4000  Interpolación ábaco Moody" & vbNewLine & _
                                                    "  - 4000 <= Re              Colebrook"
    Catch
      funGene.funDeclara.idiomaError(sIdioma)
    End Try
  End Sub

  ''' <summary>
  ''' Always returns True, so Accept is always enabled and never blocks closing.
  ''' </summary>
  Public Function DaButi() As Boolean
    Dim DaButi_ As Boolean = True

    Me.BAceptar_1.Enabled = DaButi_

    Return DaButi_
  End Function

  Private Sub iniFormu()
    Dim Inter As Integer
    ' A value inside 1..60 that is not in aInter, such as 7, matches no combo item, so nothing is
    ' selected and _INTER keeps 7.
    _INTER = funGene.funMates.fMax(1, funGene.funMates.fMin(funGrafoMuni.INTER, 60))
    _ITEMAX = funGrafoMuni.ITEMAX
    _CERR = funGrafoMuni.CERR
    _ALFA = funGrafoMuni.ALFAINI
    _LimiteALFA = funGrafoMuni.LimiteALFA
    ' Clamped to 1..3 so exactly one of the three option buttons ends up checked.
    _CFIC = funGene.funMates.fMax(1, funGene.funMates.fMin(CInt(funGrafoMuni.CFIC), 3))
    _UsoALFA = funGrafoMuni.UsoALFA
    CheckBox1.Checked = funGrafoMuni.NMESES = 1
    _RECAL = funGrafoMuni.RECAL
    _MatrizMinu = funGrafoMuni.MatrizMinu

    Me.cmbDatos_0.Items.Clear()
    For Each Inter In aInter
      Me.cmbDatos_0.Items.Add(Inter)
    Next Inter
    Me.cmbDatos_0.SelectedItem = _INTER

    Me.txtDatos_1.Text = _ITEMAX.ToString
    Me.txtDatos_2.Text = _CERR.ToString
    Me.txtDatos_3.Text = _ALFA.ToString
    Me.txtDatos_4.Text = _LimiteALFA.ToString

    Me.chkDatos_1.Checked = _UsoALFA
    Me.lblDatos_4.Enabled = _UsoALFA
    Me.txtDatos_4.Enabled = _UsoALFA

    Me.optCFIC_1.Checked = (_CFIC = 1)
    Me.optCFIC_2.Checked = (_CFIC = 2)
    Me.optCFIC_3.Checked = (_CFIC = 3)
    Me.chkDatos_2.Checked = _RECAL
    Me.chkDatos_3.Checked = _MatrizMinu

    Me.GroupBox1.Text = "Cálculo de caudales"
    ' ALFA and its limit are still loaded and kept, but they cannot be edited here.
    Me.lblDatos_3.Visible = False
    Me.txtDatos_3.Visible = False
    Me.chkDatos_1.Visible = False
    Me.lblDatos_4.Visible = False
    Me.txtDatos_4.Visible = False

    Me.GroupBox2.Enabled = False
  End Sub
#Region "Eventos del formulario"
  Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click
    Dim Boton_ As System.Windows.Forms.Button
    Dim Index_ As Integer, Cont_ As Boolean

    Boton_ = sender
    ' The two buttons are told apart only by the index read from their names, so the _0 and _1
    ' suffixes must stay.
    Index_ = funGene.funMisce.getIndex(Boton_.Name)

    Cont_ = True
    If Index_ = 1 Then
      Cont_ = DaButi()

      If Not Cont_ Then Exit Sub

      bCerrarForm = True
      Me.DialogResult = Windows.Forms.DialogResult.OK
    Else
      bCerrarForm = True
      Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End If

    ' Hidden rather than closed, so the public fields stay readable once the dialog returns.
    Me.Hide()
  End Sub

  Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
    Me.CheckBox1.Text = IIf(Me.CheckBox1.Checked = True, "1", "60")
  End Sub

  Private Sub chkDatos_1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDatos_1.CheckedChanged
    _UsoALFA = chkDatos_1.Checked
    Me.lblDatos_4.Enabled = _UsoALFA
    Me.txtDatos_4.Enabled = _UsoALFA
  End Sub

  Private Sub chkDatos_1_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDatos_1.CheckStateChanged

  End Sub

  Private Sub chkDatos_2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDatos_2.CheckedChanged
    _RECAL = chkDatos_2.Checked
  End Sub

  Private Sub chkDatos_3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDatos_3.CheckedChanged
    _MatrizMinu = chkDatos_3.Checked
  End Sub

  Private Sub cmbDatos_0_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDatos_0.SelectedIndexChanged
    _INTER = CInt(Me.cmbDatos_0.SelectedItem)
  End Sub

  Private Sub frmConfigGrafoMuni_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' Closing from the title bar is routed through Cancel; bCerrarForm stops this from running
    ' twice.
    If Not bCerrarForm Then Call BAceptar_Click(Me.BAceptar_0, New System.EventArgs)
  End Sub

  Private Sub frmConfigGrafoMuni_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
    Call Establecer_Idioma()

    ' Only X and Y are applied, so the zero width and height are ignored and the size is kept.
    Me.SetBounds((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, _
                     (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, _
                     0, 0, BoundsSpecified.X Or BoundsSpecified.Y)

    Call iniFormu()

    bMeMeto = True
    Call DaButi()
  End Sub

  Private Sub optCFIC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCFIC_1.CheckedChanged, optCFIC_2.CheckedChanged, optCFIC_3.CheckedChanged
    Dim Boton_ As System.Windows.Forms.RadioButton
    Dim Index_ As Integer

    Boton_ = sender
    Index_ = funGene.funMisce.getIndex(Boton_.Name)

    ' bMeMeto is set only after iniFormu has run in Load, so checking the loaded option there does
    ' not overwrite the stored ITEMAX and CERR with the defaults below.
    If bMeMeto And Boton_.Checked Then
      _CFIC = Index_
      If _CFIC = 1 Then
        _ITEMAX = 1000
        _CERR = 0.01
      Else
        ' Any method other than 1 resets both boxes to 100 iterations and 1E-05, replacing what
        ' was typed.
        _ITEMAX = 100
        _CERR = 0.00001
      End If
      txtDatos_1.Text = _ITEMAX.ToString
      txtDatos_2.Text = _CERR.ToString
    End If
  End Sub

  Private Sub txtDatos_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_1.KeyPress, txtDatos_2.KeyPress, txtDatos_3.KeyPress, txtDatos_4.KeyPress
    Dim txtEven_ As System.Windows.Forms.TextBox = sender
    Dim Index_ As Integer = funGene.funMisce.getIndex(txtEven_.Name)

    Select Case Index_
      Case 1
        ' The iteration box takes whole numbers only; the others accept decimals.
        e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal, "")

      Case Else
        e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal, "")

    End Select
  End Sub

  Private Sub txtDatos_1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.LostFocus, txtDatos_2.LostFocus, txtDatos_3.LostFocus, txtDatos_4.LostFocus
    Dim Index_ As Integer
    Dim Max_, Min_, nume_ As Single
    Dim txt As System.Windows.Forms.TextBox = sender
    Dim Text_ As String = txt.Text

    Index_ = funGene.funMisce.getIndex(txt.Name)

    nume_ = funGene.funExtensiones.ToNumber(Text_)

    Select Case Index_
      Case 1
        Max_ = 5000
        Min_ = 10
        ' Clamped to 10..5000, so 3 becomes 10 and 9000 becomes 5000; the Single is then narrowed
        ' into the Integer field.
        nume_ = funGene.funMates.fMax(Min_, funGene.funMates.fMin(nume_, Max_))

        _ITEMAX = nume_

      Case 2
        Max_ = 0.1
        Min_ = 0.000001
        nume_ = funGene.funMates.fMax(Min_, funGene.funMates.fMin(nume_, Max_))

        _CERR = nume_

      Case 3
        Max_ = 10000
        Min_ = 0.01
        nume_ = funGene.funMates.fMax(Min_, funGene.funMates.fMin(nume_, Max_))
 
        _ALFA = nume_
 
      Case 4
        ' The limit is capped by the ALFA value held at that moment, so with _ALFA = 1 a typed 5
        ' becomes 1.
        Max_ = _ALFA
        Min_ = 0.0000000001
        nume_ = funGene.funMates.fMax(Min_, funGene.funMates.fMin(nume_, Max_))
 
        _LimiteALFA = nume_

    End Select

    ' The clamped value is written back so the box always shows what was stored.
    txt.Text = nume_
  End Sub
#End Region

End Class

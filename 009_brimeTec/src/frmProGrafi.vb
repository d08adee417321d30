' Dialog that shows and edits a map graphic's name, position and size and, for text graphics, its
' text, font and colour. Load fills the boxes from the graphic and disables the ones its type does
' not use. Each position or size box writes its bounded value into the graphic as soon as it loses
' focus. Text, font and colour are held in the form until the accept button copies them. The font
' picker works on the held miFuente and miColor, and closing is refused until a button handler has
' set bCerrarForm.
Imports funGDI.funRelleno
Imports funHidro.funHidro
Imports funGene.funMates
Imports funGene.funValidaTeclas
Imports funGene.funMisce
Imports braraZo.ctlFunciones

Public Class frmProGrafi

    Private _miMapa As clsMapa
    Private _miGrafi As clsGrafiInfo

    Private bMeMeto As Boolean
    ''' <summary>
    ''' Read by FormClosing. It stays False until a button is pressed, so the title-bar close is
    ''' cancelled.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private bTodoOK As Boolean = False

    ''' <summary>
    ''' Font and colour chosen in the dialog, held here until Aceptar writes them to a text graphic.
    ''' Load seeds them from the graphic.
    ''' </summary>
    Dim miFuente As Font
    Dim miColor As Color

    ReadOnly Property MiGrafi() As clsGrafiInfo
        Get
            MiGrafi = _miGrafi
        End Get
    End Property

    ''' <summary>
    ''' The form edits the graphic returned by miMapa.nuevoGrafi, not eseGrafico itself, so callers
    ''' read the result from MiGrafi.
    ''' </summary>
    Sub New(ByVal miMapa As clsMapa, ByVal eseGrafico As clsGrafiInfo)
        InitializeComponent()
        _miMapa = miMapa
        _miGrafi = miMapa.nuevoGrafi(eseGrafico)
    End Sub

    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim i As Integer
        Dim oControl As Control

        oControl = CType(sender, Control)
        i = getIndex(oControl.Name)
        ' Index 1 is Aceptar and 0 is Cancelar. Only text, font and colour wait for Aceptar;
        ' position and size were already written to the graphic as each box lost focus.
        ' Set on both paths so that FormClosing lets the dialog end.
        bCerrarForm = True
        If i = 1 Then

            'paso los valores de los txtDatos a las propiedades del grafico

            Select Case _miGrafi.Tipo
                Case clsMapa.TipoGrafico.Vista
                    With CType(_miGrafi, clsGrafiVista)

                    End With

                Case clsMapa.TipoGrafico.Texto

                    With CType(_miGrafi, clsGrafiTexto)
                        .Texto = txtDatos_7.Text
                        .Font = miFuente
                        .ColorFuente = miColor
                    End With

                Case clsMapa.TipoGrafico.Escala

                    With CType(_miGrafi, clsGrafiEscala)

                    End With

            End Select

            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If


        Me.Hide()
    End Sub

    Private Sub cmdBuscar_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar_0.Click
        Dim estadoDialog As DialogResult
        Dim oDialogFont As New FontDialog

        ' The dialog opens on the current choice. A cancelled dialog leaves miFuente and miColor
        ' unchanged.
        oDialogFont.Font = miFuente
        oDialogFont.Color = miColor
        oDialogFont.ShowColor = True

        estadoDialog = oDialogFont.ShowDialog
        If estadoDialog = Windows.Forms.DialogResult.OK Then
            miFuente = oDialogFont.Font
            miColor = oDialogFont.Color
        End If


    End Sub

    Private Sub frmProGrafi_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Blocks every close until bCerrarForm is set, so the dialog is ended through
        ' BAceptar_Click.
        e.Cancel = Not bCerrarForm

    End Sub

    Private Sub frmProGrafi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Text = "Propiedades del gráfico " & _miGrafi.Nombre

        txtDatos_0.Text = _miGrafi.Nombre
        txtDatos_2.Text = _miGrafi.xMin
        txtDatos_3.Text = _miGrafi.yMin
        txtDatos_4.Text = _miGrafi.Ancho
        txtDatos_5.Text = _miGrafi.Alto

        ' Texto and Escala lock width and height. Vista and Escala lock the text box and font
        ' button, so only text graphics reach the font dialog.
        Select Case _miGrafi.Tipo
            Case clsMapa.TipoGrafico.Vista
                With CType(_miGrafi, clsGrafiVista)
                    txtDatos_1.Text = "Gráfico tipo Vista"
                    txtDatos_6.Text = .Vista.Nombre
                    txtDatos_7.Enabled = False
                    cmdBuscar_0.Enabled = False
                End With

            Case clsMapa.TipoGrafico.Texto

                With CType(_miGrafi, clsGrafiTexto)
                    txtDatos_1.Text = "Gráfico tipo Texto"

                    txtDatos_4.Enabled = False
                    txtDatos_5.Enabled = False
                    txtDatos_7.Text = .Texto
                    miFuente = .Font
                    miColor = .ColorFuente
                End With

            Case clsMapa.TipoGrafico.Escala

                With CType(_miGrafi, clsGrafiEscala)
                    txtDatos_1.Text = "Gráfico tipo Escala"
                    txtDatos_4.Enabled = False
                    txtDatos_5.Enabled = False
                    txtDatos_6.Text = .GraficoVista.Nombre
                    txtDatos_7.Enabled = False
                    cmdBuscar_0.Enabled = False
                    miFuente = .Fuente
                End With

        End Select


    End Sub

    ''' <summary>
    ''' All four numeric boxes share one keystroke filter from limitaTeclas.
    ''' </summary>
    Private Sub txtDatos_2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_2.KeyPress, txtDatos_3.KeyPress, txtDatos_4.KeyPress, txtDatos_5.KeyPress
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal, "")
    End Sub
    
    Private Sub txtDatos_2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_2.LostFocus
        Dim nuevoY As Integer

        ' Val reads the leading number and gives 0 for text with none, and assigning to Integer
        ' rounds, so 12.7 becomes 13. Here nuevoY holds the x position. It is passed through fMin
        ' against map width minus graphic width and fMax against 0, then written back so the box
        ' shows the stored value.
        nuevoY = Val(txtDatos_2.Text)
        nuevoY = fMax(0, fMin(nuevoY, CInt(_miMapa.Ancho - _miGrafi.Ancho)))
        txtDatos_2.Text = nuevoY

        _miGrafi.mueve(nuevoY, _miGrafi.yMin)

    End Sub

    Private Sub txtDatos_3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_3.LostFocus
        Dim nuevoY As Integer

        nuevoY = Val(txtDatos_3.Text)
        ' Same bounding on the vertical axis, against map height minus graphic height. The x
        ' position is kept at the current xMin.
        nuevoY = fMax(0, fMin(nuevoY, CInt(_miMapa.Alto - _miGrafi.Alto)))
        txtDatos_3.Text = nuevoY

        _miGrafi.mueve(_miGrafi.xMin, nuevoY)

    End Sub

    Private Sub txtDatos_4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_4.LostFocus
        Dim nuevoX As Integer
        Dim nuevoY As Integer

        nuevoX = Val(txtDatos_4.Text)
        ' Width is passed through fMin against the map width and fMax against 10. Height then
        ' follows the graphic's current ratio, which is read before AnchoGrafico and AltoGrafico
        ' are overwritten. For a 200 by 100 graphic, a width of 300 gives 300*100/200 = 150. If
        ' that exceeds the map height, height is set to it and width is recomputed from the same
        ' ratio.
        nuevoX = fMax(10, fMin(nuevoX, _miMapa.Ancho))
        nuevoY = nuevoX * _miGrafi.Alto / _miGrafi.Ancho
        If nuevoY > _miMapa.Alto Then
            nuevoY = CInt(_miMapa.Alto)
            nuevoX = nuevoY * _miGrafi.Ancho / _miGrafi.Alto
        End If
        txtDatos_4.Text = nuevoX
        _miGrafi.AnchoGrafico = nuevoX
        txtDatos_5.Text = nuevoY
        _miGrafi.AltoGrafico = nuevoY

    End Sub

    Private Sub txtDatos_5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_5.LostFocus
        Dim nuevoX As Integer
        Dim nuevoY As Integer

        nuevoY = Val(txtDatos_5.Text)
        ' Mirror of the width handler. Height is bounded first, then width follows the ratio and
        ' is pulled back to the map width if it overflows. Both boxes and both sizes are updated
        ' together.
        nuevoY = fMax(10, fMin(nuevoY, _miMapa.Alto))
        nuevoX = nuevoY * _miGrafi.Ancho / _miGrafi.Alto
        If nuevoX > _miMapa.Ancho Then
            nuevoX = CInt(_miMapa.Ancho)
            nuevoY = nuevoX * _miGrafi.Alto / _miGrafi.Ancho
        End If
        txtDatos_4.Text = nuevoX
        _miGrafi.AnchoGrafico = nuevoX
        txtDatos_5.Text = nuevoY
        _miGrafi.AltoGrafico = nuevoY


    End Sub

    Private Sub txtDatos_7_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_7.LostFocus

    End Sub

End Class

' Runs a modal dialog for choosing an ARGB color, either from a grid of 64 swatch boxes or by
' typing or sliding alpha, red, green and blue values from 0 to 255. Every edit path, whether text
' box, track bar, swatch double-click or the external dialog, ends in the text boxes, whose
' TextChanged handlers store each component and rebuild the color. The flag bMeMeto gates that
' rebuild so that loading four components at once yields one refresh. The form only hides on its
' buttons, so the caller can read elColor and misColores afterwards.
Imports funGene.funDeclara
Imports funGene.funMates
Imports funGene.funMisce
Imports funGDI.funGDI

Public Class frmColorPicker
    ''' <summary>
    ''' Sets the thread UI culture before reading the resource strings so GetString resolves them
    ''' for IdiomaDeLaLibreria. The culture stays changed for the thread afterwards. Any exception,
    ''' such as an unknown culture name, is passed to idiomaError.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            'Para ver si el idioma seleccionado existe
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            Dim rm As New System.Resources.ResourceManager(GetType(frmColorPicker))
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(IdiomaDeLaLibreria)
            Text = rm.GetString("titulo")
            Label0.Text = rm.GetString("Label0")
            Label1.Text = APLI_GENE_ITEM_R
            Label2.Text = APLI_GENE_ITEM_G
            Label3.Text = APLI_GENE_ITEM_B
            lblColor_0.Text = rm.GetString("Label10")
            lblColor_1.Text = rm.GetString("Label11")
            btn_ColorDialog.Text = "<<" & rm.GetString("Boton1")
        Catch
            idiomaError(IdiomaDeLaLibreria)
        End Try
    End Sub
    ''' <summary>
    ''' miColor is the last color rebuilt from the four component fields, not necessarily the value
    ''' last given to elColor.
    ''' </summary>
    Private miColor As Color
    ''' <summary>
    ''' The four component fields hold the last accepted value, from 0 to 255, of each text box and
    ''' are used to undo out-of-range input.
    ''' </summary>
    Private mAlfa As Integer
    Private mRed As Integer
    Private mGreen As Integer
    Private mBlue As Integer
    ''' <summary>
    ''' El color que guardamso o el otro
    ''' </summary>
    ''' <remarks></remarks>
    Public Property elColor() As Color
        Get
            Return miColor
        End Get
        Set(ByVal value As Color)
            ' lblColor_0 keeps the color handed in, while lblColor_1 follows the edits, so the two
            ' labels show the colors side by side.
            lblColor_0.BackColor = value
            actualizaColor(value)
        End Set
    End Property
    Private _misColores() As Color

    ''' <summary>
    ''' Returns the array field itself, so swatch changes made by btn_ColorDialog_Click are visible
    ''' to the caller.
    ''' </summary>
    ReadOnly Property misColores() As Color()
        Get
            Return _misColores
        End Get
    End Property

    ''' <summary>
    ''' Iniciamos el Form con los colores que se le pasan como argumento, si solo es
    ''' utilizado con frmColorPickerAlfa,no es necesario
    ''' </summary>
    ''' <param name="esosColores">Es matriz que contiene los colores que
    ''' pondremos en el PictureBox de colores</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal esosColores() As Color)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        iniciaValores()
        Dim i As Integer
        ' esosColores must not be Nothing. Only the first nH entries are copied over the default
        ' table, so a longer array is cut to numPic entries and a shorter one keeps the defaults
        ' for the rest.
        Dim nH As Integer = fMin(esosColores.Length, _misColores.Length)
        For i = 0 To nH - 1
            _misColores(i) = esosColores(i)
        Next
    End Sub

    ''' <summary>
    ''' Actualiza los controles del Form con el color
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub actualizaColor()
        Dim clr As Color
        ' While bMeMeto is False, component changes only update their own text box and track bar,
        ' and the shared color is not rebuilt.
        If bMeMeto Then
            clr = Color.FromArgb(mAlfa, mRed, mGreen, mBlue)
            miColor = clr

            ' Asignamos el nuevo valor del color al Panel
            lblColor_1.BackColor = clr

            ' Rellenamos todos los controles del Form
            txtWebColor.Text = System.Drawing.ColorTranslator.ToHtml(clr).ToString
            txtRGB.Text = "ARGB(" & mAlfa & ", " & mRed & ", " & mGreen & ", " & mBlue & ")"
            txtValARGB.Text = clr.ToArgb.ToString

        End If
    End Sub
    ''' <summary>
    ''' Actualiza los controles del form con los colores de Clr
    ''' </summary>
    ''' <param name="clr"></param>
    ''' <remarks></remarks>
    Private Sub actualizaColor(ByVal clr As Color)
        ' Writing each text box fires its TextChanged handler, which stores the component. Holding
        ' bMeMeto False skips the four partial rebuilds, and the call below does a single one.
        bMeMeto = False
        txtAlfa.Text = CStr(clr.A)
        txtRed.Text = CStr(clr.R)
        txtGreen.Text = CStr(clr.G)
        txtBlue.Text = CStr(clr.B)
        bMeMeto = True
        actualizaColor()
    End Sub

    ''' <summary>
    ''' Actualiza los controles con el color del control oPictureBox
    ''' </summary>
    ''' <param name="numColor"></param>
    ''' <remarks></remarks>
    Private Sub actualizaColor(ByVal numColor As Integer)
        ' numColor is read as a 32-bit ARGB value, so &H00FF0000 gives alpha 0 and red 255.
        actualizaColor(Color.FromArgb(numColor))
    End Sub
    Private Function colorPersonal(ByVal eseControl As Control) As Boolean
        Dim primeraColor As Color = eseControl.BackColor

        ' The control's current back color is passed in through RGB and read back only when the
        ' dialog returns OK. Otherwise nothing changes and False is returned.
        Dim h As New cp
        h.StartPosition = FormStartPosition.CenterScreen
        h.RGB = primeraColor

        Dim result As DialogResult = h.ShowDialog()

        If result = DialogResult.OK Then

            eseControl.BackColor = h.RGB
            actualizaColor(h.RGB)

            Return True

        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Llena el array de _misColores
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub iniciaValores()
        ' Iniciamos el array de colores
        Dim Miscolores() As Integer = { _
            &HFFFFFF, &HC0C0FF, &HC0E0FF, &HE0FFFF, &HC0FFC0, &HFFFFC0, _
            &HFFC0C0, &HFFC0FF, &HE0E0E0, &H8080FF, &H80C0FF, &H80FFFF, _
            &H80FF80, &HFFFF80, &HFF8080, &HFF80FF, &HC0C0C0, &HFF, _
            &H80FF, &HFFFF, &HFF00, &HFFFF00, &HFF0000, &HFF00FF, _
            &H808080, &HC0, &H40C0, &HC0C0, &HC000, &HC0C000, _
            &HC00000, &HC000C0, &H404040, &H80, &H4080, &H8080, _
            &H8000, &H808000, &H800000, &H800080, 0, numPic, &H404080, _
            &H4040, &H4000, &H404000, &H400000, &H400040, &HFFFFFF, _
            &HFFFFFF, &HFFFFFF, &HFFFFFF, &HFFFFFF, &HFFFFFF, _
            &HFFFFFF, &HFFFFFF, &HFFFFFF, &HFFFFFF, &HFFFFFF, _
            &HFFFFFF, &HFFFFFF, &HFFFFFF, &HFFFFFF, &HFFFFFF}
        Dim i As Integer
        ReDim _misColores(numPic - 1)
        Dim nColores As Integer = Miscolores.Length
        For i = 0 To numPic - 1
            If i < nColores Then
                ' FromOle reads each value as an OLE color with red in the low byte, so these
                ' literals are in blue-green-red order. Any slot past the end of the table is
                ' filled with white.
                _misColores(i) = ColorTranslator.FromOle(Miscolores(i))
            Else
                _misColores(i) = Color.White
            End If
        Next
    End Sub
    ''' <summary>
    ''' Pinta una recuadro alrededor de PictureBox
    ''' </summary>
    ''' <param name="picPic"></param>
    ''' <remarks></remarks>
    Private Sub recuadraPic(ByVal picPic As PictureBox)
        ' nColorActivo becomes the selected swatch index, which btn_ColorDialog_Click uses for
        ' both _misColores and picColores.Controls.
        nColorActivo = getIndex(picPic.Name)
        Dim g As Graphics = getGraphicsObject(Me.picColores)
        ' Clearing first leaves only one selection frame on the container. The 2-pixel black frame
        ' is drawn 2 pixels outside the swatch on each side.
        g.Clear(Me.picColores.BackColor)
        Using p As New Pen(Color.Black, 2)
            g.DrawRectangle(p, picPic.Left - 2, picPic.Top - 2, picPic.Width + 4, picPic.Height + 4)
        End Using
        ' Para que se libere la memoria 
        g.Dispose()
    End Sub
    ''' <summary>
    ''' Crea los PictureBox de colores
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub rellenaColores()

        Dim nH As Integer = 25
        Dim nW As Integer = nH
        Dim nLeft As Integer = nH
        Dim nTop As Integer = nH
        Dim i As Integer
        For i = 0 To numPic - 1

            ' The grid has 8 columns of 25-pixel boxes with a 5-pixel gap from an origin of 10,
            ' 10. For example, i = 9 gives row 1 and column 1, so left and top are both 40, and i
            ' = 63 gives 220 and 220.
            If i Mod 8 = 0 Then
                nLeft = 10
            Else
                nLeft = nLeft + (nH + 5)
            End If
            nTop = 10 + (i \ 8) * (nH + 5)
            Dim oPictureBox As New PictureBox
            With oPictureBox
                .Left = nLeft : .Top = nTop : .Width = nH : .Height = nW
                .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                .BackColor = _misColores(i) : .Name = "picColor_" & CStr(i) : .Tag = i
                AddHandler .Click, AddressOf oPictureBox_Click
                AddHandler .DoubleClick, AddressOf oPictureBox_DoubleClick
                .Visible = True
            End With
            Me.picColores.Controls.Add(oPictureBox)
            oPictureBox = Nothing
        Next i
    End Sub
    Private Sub BAceptar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim eSender As System.Windows.Forms.Button = CType(eventSender, System.Windows.Forms.Button), nIndex As Integer = getIndex(eSender.Name)
        ' Only index 1 gives OK; every other index cancels.
        ' Set here so FormClosing no longer cancels; it is never reset.
        bCerrarForm = True
        If nIndex = 1 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        ' Hiding rather than closing keeps the instance alive for the caller to read its results.
        Me.Hide()
    End Sub

    Private Sub btn_ColorDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ColorDialog.Click
        If 0 <= nColorActivo And nColorActivo < _misColores.Length Then
            ' This relies on rellenaColores having added the swatches to picColores in index
            ' order, so that control position equals swatch index.
            With CType(picColores.Controls.Item(nColorActivo), PictureBox)
                .BackColor = lblColor_1.BackColor
            End With
            _misColores(nColorActivo) = lblColor_1.BackColor
        End If
    End Sub


    ' Manejadores de eventos
    Private Sub frmColorPicker_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' While bCerrarForm is False, every close attempt, including the title-bar button, is
        ' cancelled, so the dialog can only be left through BAceptar_0 or BAceptar_1.
        e.Cancel = Not bCerrarForm
    End Sub
    Private Sub frmColorPicker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The order matters: the swatches must exist before picColor_0 is looked up, and bMeMeto
        ' is enabled last so that live rebuilding starts only once the form is built.
        Establecer_Idioma()
        rellenaColores()
        recuadraPic(CType(picColores.Controls.Item("picColor_0"), PictureBox))
        bMeMeto = True
    End Sub
    Private Sub lblColor_BackColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblColor_0.BackColorChanged, lblColor_1.BackColorChanged
        Dim oLabel As Label = CType(sender, Label)
        ' The text color is recomputed from every new background by colorComplementario.
        oLabel.ForeColor = colorComplementario(oLabel.BackColor)
    End Sub

    Private Sub lblColor_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblColor_1.Click
    End Sub
    Private Sub lblColor_1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblColor_1.DoubleClick
        ' The Boolean result is ignored here, because on OK colorPersonal has already updated the
        ' label and the fields.
        colorPersonal(lblColor_1)
    End Sub

    Private Sub oPictureBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oPictureBox As PictureBox = CType(sender, PictureBox)

        recuadraPic(oPictureBox)
    End Sub
    Private Sub oPictureBox_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oPictureBox As PictureBox = CType(sender, PictureBox)

        recuadraPic(oPictureBox)

        ' A single click only selects a swatch, while a double-click also loads its color into the
        ' editor.
        actualizaColor(oPictureBox.BackColor)

    End Sub
    Private Sub tbarAlfa_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbarAlfa.Scroll
        ' The track bar writes only the text. The TextChanged handler then stores the value, which
        ' keeps text box and track bar in step through one path.
        txtAlfa.Text = CStr(tbarAlfa.Value)
    End Sub

    Private Sub tbarRed_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbarRed.Scroll
        txtRed.Text = CStr(tbarRed.Value)
    End Sub

    Private Sub tbarGreen_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbarGreen.Scroll
        txtGreen.Text = CStr(tbarGreen.Value)
    End Sub

    Private Sub tbarBlue_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbarBlue.Scroll
        txtBlue.Text = CStr(tbarBlue.Value)
    End Sub
    Private Sub txtKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlfa.KeyPress, txtBlue.KeyPress, txtGreen.KeyPress, txtRed.KeyPress
        If Char.IsNumber(e.KeyChar) Or e.KeyChar = ControlChars.Back Then
            ' se puede meter la letra
        Else
            ' Replacing the character with NullChar discards the key, so only digits and backspace
            ' reach the box and a minus sign cannot be typed.
            e.KeyChar = ControlChars.NullChar
        End If
    End Sub
    Private Sub txtAlfa_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAlfa.TextChanged
        Try

            ' Empty or non-numeric text makes Convert.ToInt32 throw, which is swallowed, so the
            ' stored value stays as it was. Hex does not pad, so 10 shows as "#A".
            If Convert.ToInt32(txtAlfa.Text) >= 0 And Convert.ToInt32(txtAlfa.Text) <= 255 Then
                tbarAlfa.Value = Convert.ToInt32(txtAlfa.Text)
                mAlfa = tbarAlfa.Value
                txtAlfaHex.Text = "#" & Hex(mAlfa)
                actualizaColor()
            Else
                ' Writing the previous value back fires this handler again, this time with valid
                ' text. For example, typing 300 reverts to the last accepted value.
                txtAlfa.Text = mAlfa.ToString
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub txtRed_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRed.TextChanged
        Try


            If Convert.ToInt32(txtRed.Text) >= 0 And Convert.ToInt32(txtRed.Text) <= 255 Then
                tbarRed.Value = Convert.ToInt32(txtRed.Text)
                mRed = tbarRed.Value
                txtRedHex.Text = "#" & Hex(mRed)
                actualizaColor()
            Else
                txtRed.Text = mRed.ToString
            End If
        Catch ex As Exception


        End Try
    End Sub

    Private Sub txtGreen_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGreen.TextChanged
        Try
            If Convert.ToInt32(txtGreen.Text) >= 0 And Convert.ToInt32(txtGreen.Text) <= 255 Then
                tbarGreen.Value = Convert.ToInt32(txtGreen.Text)
                mGreen = tbarGreen.Value
                txtGreenHex.Text = "#" & Hex(mGreen)
                actualizaColor()
            Else
                txtGreen.Text = mGreen.ToString
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub txtBlue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBlue.TextChanged
        Try
            If Convert.ToInt32(txtBlue.Text) >= 0 And Convert.ToInt32(txtBlue.Text) <= 255 Then
                tbarBlue.Value = Convert.ToInt32(txtBlue.Text)
                mBlue = tbarBlue.Value
                txtBlueHex.Text = "#" & Hex(mBlue)
                actualizaColor()
            Else
                txtBlue.Text = mBlue.ToString
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The value is -1 until a swatch is selected. Load selects the first one.
    ''' </summary>
    Private nColorActivo As Integer = -1
    Private bMeMeto As Boolean = False
    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' 64 swatches fill eight rows of eight.
    ''' </summary>
    Const numPic As Integer = 64

End Class

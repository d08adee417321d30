' Shows a fixed table of 84 values in a grid of labels and lets the user pick one of them. The
' grid has 20 rows of four columns A to D, followed by four rows that hold one value each.
' cargaLabel fills aLabel and the label texts, optionally passing each value through
' funClima.calculaUmbralESC. pintaFondo must run after it, because it reads aLabel to paint grid
' lines and every label's text onto a bitmap for panTabla, then hides the labels. From then on
' panTabla_MouseClick turns click coordinates back into an aLabel index, highlights the cell on
' panResalte, copies its text into txtDatos_1 and lets DaButi enable the accept button.
' BAceptar_Click stores the value in nNC and hides the form with OK or Cancel, and FormClosing
' sends an unplanned close through the same path; cargaRollo and muestraNotas build and show an
' RTF note describing types A to D.
Imports funGene.funMisce
Imports funGene.funExtensiones
Imports funGene.funMates
Imports funGDI.funGDI

Partial Public Class frmNumCurva
    Inherits braraZo.ctlFormRelleno

#Region "funciones privadas"
    ''' <summary>
    ''' Loads the 84 table values into the labels; bNC chooses between the values as written (True)
    ''' and values converted by funClima.calculaUmbralESC (False).
    ''' </summary>
    Private Sub cargaLabel(ByVal bNC As Boolean)
        ' Values are stored row by row, four per row for columns A to D of rows 01 to 20 (the
        ' first source line holds two rows), then one each for rows 21 to 24, 84 in all; value i
        ' ends up in aLabel(i), so this order must match the aLabel assignments below.
        Dim sValores() As Single = {61, 73, 81, 83, 59, 70, 78, 81, _
                                    64, 75, 82, 86, _
                                    63, 73, 79, 83, _
                                    54, 69, 78, 82, _
                                    52, 67, 76, 79, _
                                    68, 78, 86, 89, _
                                    46, 67, 81, 88, _
                                    49, 69, 78, 85, _
                                    39, 59, 75, 83, _
                                    42, 60, 74, 79, _
                                    29, 48, 69, 78, _
                                    45, 66, 77, 83, _
                                    40, 60, 73, 78, _
                                    39, 60, 73, 78, _
                                    35, 54, 69, 77, _
                                    46, 68, 78, 83, _
                                    40, 60, 60, 76, _
                                    36, 52, 62, 69, _
                                    29, 44, 54, 60, _
                                    67, _
                                    46, _
                                    96, _
                                    93 _
                                    }
        Dim i As Integer
        Dim cFoco As Cursor
        ' The current cursor is kept so it can be restored after the wait cursor at the end of the
        ' method.
        cFoco = Cursor
        Cursor = Cursors.WaitCursor

        ' With bNC False each value is replaced in place by calculaUmbralESC of itself, rounded by
        ' Math.Round, which sends halves to the even neighbour (72.5 becomes 72, 73.5 becomes 74),
        ' and stored back as Single.
        If bNC = False Then
            For i = 0 To UBound(sValores)
                sValores(i) = Math.Round(funClima.calculaUmbralESC(sValores(i)))
            Next i
        End If

        ' aLabel index = (row - 1) * 4 + column, with A=0 to D=3 for rows 01 to 20, e.g.
        ' lblDato_03B gets 2*4+1 = 9; rows 21 to 24 take 80 to 83. panTabla_MouseClick relies on
        ' this same numbering.
        aLabel(0) = lblDato_01A
        aLabel(1) = lblDato_01B
        aLabel(2) = lblDato_01C
        aLabel(3) = lblDato_01D
        aLabel(4) = lblDato_02A
        aLabel(5) = lblDato_02B
        aLabel(6) = lblDato_02C
        aLabel(7) = lblDato_02D
        aLabel(8) = lblDato_03A
        aLabel(9) = lblDato_03B
        aLabel(10) = lblDato_03C
        aLabel(11) = lblDato_03D
        aLabel(12) = lblDato_04A
        aLabel(13) = lblDato_04B
        aLabel(14) = lblDato_04C
        aLabel(15) = lblDato_04D
        aLabel(16) = lblDato_05A
        aLabel(17) = lblDato_05B
        aLabel(18) = lblDato_05C
        aLabel(19) = lblDato_05D
        aLabel(20) = lblDato_06A
        aLabel(21) = lblDato_06B
        aLabel(22) = lblDato_06C
        aLabel(23) = lblDato_06D
        aLabel(24) = lblDato_07A
        aLabel(25) = lblDato_07B
        aLabel(26) = lblDato_07C
        aLabel(27) = lblDato_07D
        aLabel(28) = lblDato_08A
        aLabel(29) = lblDato_08B
        aLabel(30) = lblDato_08C
        aLabel(31) = lblDato_08D
        aLabel(32) = lblDato_09A
        aLabel(33) = lblDato_09B
        aLabel(34) = lblDato_09C
        aLabel(35) = lblDato_09D
        aLabel(36) = lblDato_10A
        aLabel(37) = lblDato_10B
        aLabel(38) = lblDato_10C
        aLabel(39) = lblDato_10D
        aLabel(40) = lblDato_11A
        aLabel(41) = lblDato_11B
        aLabel(42) = lblDato_11C
        aLabel(43) = lblDato_11D
        aLabel(44) = lblDato_12A
        aLabel(45) = lblDato_12B
        aLabel(46) = lblDato_12C
        aLabel(47) = lblDato_12D
        aLabel(48) = lblDato_13A
        aLabel(49) = lblDato_13B
        aLabel(50) = lblDato_13C
        aLabel(51) = lblDato_13D
        aLabel(52) = lblDato_14A
        aLabel(53) = lblDato_14B
        aLabel(54) = lblDato_14C
        aLabel(55) = lblDato_14D
        aLabel(56) = lblDato_15A
        aLabel(57) = lblDato_15B
        aLabel(58) = lblDato_15C
        aLabel(59) = lblDato_15D
        aLabel(60) = lblDato_16A
        aLabel(61) = lblDato_16B
        aLabel(62) = lblDato_16C
        aLabel(63) = lblDato_16D
        aLabel(64) = lblDato_17A
        aLabel(65) = lblDato_17B
        aLabel(66) = lblDato_17C
        aLabel(67) = lblDato_17D
        aLabel(68) = lblDato_18A
        aLabel(69) = lblDato_18B
        aLabel(70) = lblDato_18C
        aLabel(71) = lblDato_18D
        aLabel(72) = lblDato_19A
        aLabel(73) = lblDato_19B
        aLabel(74) = lblDato_19C
        aLabel(75) = lblDato_19D
        aLabel(76) = lblDato_20A
        aLabel(77) = lblDato_20B
        aLabel(78) = lblDato_20C
        aLabel(79) = lblDato_20D
        aLabel(80) = lblDato_21A
        aLabel(81) = lblDato_22A
        aLabel(82) = lblDato_23A
        aLabel(83) = lblDato_24A

        ' Both arrays are read at 0 to 83 here, so sValores must hold 84 values and aLabel at
        ' least 84 slots; ToString formats each Single with the current culture.
        For i = 0 To 83
            aLabel(i).Text = sValores(i).ToString
        Next
        Cursor = cFoco
    End Sub

    ''' <summary>
    ''' Builds a complete RTF document: a centred title from APLI_GENE_ITEM_DESCRIPCION, then one
    ''' tabbed paragraph per type A to D, in English or Spanish.
    ''' </summary>
    Private Function cargaRollo(ByVal sIdioma As String) As String
        ' The colour table starts with an empty entry, so \cf0 means the default colour and \cf1
        ' the first listed colour; font 0 is Courier New.
        Dim sTexto As String = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082{\fonttbl{\f0\fnil\fcharset0 Courier New;}{\f1\froman\fcharset2 Symbol;}{\f2\fswiss MS Sans Serif;}}" & _
                                "{\colortbl ;\red192\green0\blue0;\red0\green128\blue0;\red255\green0\blue0;" & _
                                   "\red0\green0\blue255;\red0\green0\blue0;\red64\green64\blue64;}"
        Dim sNumero As String
        Dim sData As String
        ' The title paragraph is centred (\qc), bold, in colour 1, at \fs22, which RTF counts in
        ' half-points (11 pt).
        sTexto &= "\uc1\pard\f0\fs22\cf1\qc\b - " & funGene.funDeclara.APLI_GENE_ITEM_DESCRIPCION & " - \par"
        sTexto &= " \par"
        ' Only the exact string "en-US" selects English; any other value, such as "en-GB", "es-ES"
        ' or an empty string, gets the Spanish text.
        If sIdioma = "en-US" Then
            sNumero = "Type A:"
            sData = "High infiltration (low runoff). Sand, loamy sand, or sandy loam."
            ' Each entry starts a new paragraph at 10 pt in the default colour with bold turned
            ' off, then a tab, the label in its own bold group and the description.
            sTexto &= "\pard\fs20\cf0\b0\tab {\b " & sNumero & "} " & sData & "\par "

            sNumero = "Type B:"
            sData = "Moderate infiltration (moderate runoff). Silt loam or loam."
            sTexto &= "\pard\fs20\cf0\b0\tab {\b " & sNumero & "} " & sData & "\par "

            sNumero = "Type C:"
            sData = "Low infiltration (moderate to high runoff). Sandy clay loam."
            sTexto &= "\pard\fs20\cf0\b0\tab {\b " & sNumero & "} " & sData & "\par "

            sNumero = "Type D:"
            sData = "Very low infiltration (high runoff). Clay loam, silty clay loam, sandy clay, silty clay, or clay."
            sTexto &= "\pard\fs20\cf0\b0\tab {\b " & sNumero & "} " & sData & "\par "
        Else
            sNumero = "Tipo A:"
            sData = "En ellos el agua se infiltra rapidamente, aún cuando estén muy humedos." & _
                    " Forman suelos profundos y de texturas gruesas y están excesivamente drenados."
            sTexto &= "\pard\fs20\cf0\b0\tab {\b " & sNumero & "} " & sData & "\par "

            sNumero = "Tipo B:"
            sData = "Cuando están muy húmedos tienen una capacidad de infiltración moderada." & _
                    " La profundidad del suelo es de media a profunda y generalmente sus texturas son franco-arenosas, francas, franco-arcillosas" & _
                    " o franco-limosas. Están bien o moderadamente drenados."
            sTexto &= "\pard\fs20\cf0\b0\tab {\b " & sNumero & "} " & sData & "\par "

            sNumero = "Tipo C:"
            sData = "Son materiales imperfectamente  drenados, con infiltración lenta."
            sTexto &= "\pard\fs20\cf0\b0\tab {\b " & sNumero & "} " & sData & "\par "

            sNumero = "Tipo D:"
            sData = "Cuando están húmedos la infiltración es muy lenta o prácticamente inexistente. Tienen horizontes de arcilla en la superficie o próximos a ella y están pobremente o muy pobremente drenados. También se incluyen aquí los terrenos con nivel freático permanentemente altos."
            sTexto &= "\pard\fs20\cf0\b0\tab {\b " & sNumero & "} " & sData & "\par "
        End If
        sTexto &= " \par"
        ' This brace closes the group opened by {\rtf1, so the returned string is a self-contained
        ' RTF document.
        sTexto &= "}"
        Return sTexto
    End Function
#End Region

#Region "funciones publicas"
    ''' <summary>
    ''' Validates txtDatos_1 against the allowed range, enables BAceptar_1 to match and returns the
    ''' same result, so callers can both refresh the button and gate saving.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim b As Boolean = True
        ' Val reads only the leading number (empty or non-numeric text gives 0), and assigning the
        ' Double to an Integer rounds it, e.g. "84.7" becomes 85.
        Dim nVal As Integer = Val(txtDatos_1.Text)
        ' The bounds depend on _soyNumCurva: 20 to 100 when it is set, otherwise 0 to 130, so an
        ' empty box (0) sits on the lower bound only in the second mode.
        Dim nMax As Integer = If(_soyNumCurva, 100, 130)
        Dim nMin As Integer = If(_soyNumCurva, 20, 0)
        b = InterCerrado(nMin, nVal, nMax)
        BAceptar_1.Enabled = b
        Return b
    End Function
#End Region

    Private Sub muestraNotas()
        ' A non-modal form that the user has closed is disposed, so a new one is created rather
        ' than reusing the disposed instance.
        If fNotas Is Nothing OrElse fNotas.IsDisposed = True Then
            fNotas = New braraZo.frmNotas
        End If
        ' Owning the notes window keeps it above this form and closes or minimizes it together
        ' with this form.
        Me.AddOwnedForm(fNotas)
        fNotas.Titulo = sTituNotas
        fNotas.Texto = sTexto
        ' The notes window always opens at the same fixed position and size, 400 by 430 at (10,
        ' 10).
        fNotas.Ventana = New Rectangle(10, 10, 400, 430)
        ' Show is non-modal, so the table stays usable, and repeated clicks refresh the same
        ' window.
        fNotas.Show()
    End Sub

    ''' <summary>
    ''' Draws the table grid and every cell's text onto one bitmap for panTabla, then hides the
    ''' labels so that only the painted image remains.
    ''' </summary>
    Private Sub pintaFondo()
        Dim grafico As Graphics
        Dim graBMP As Bitmap
        Dim miLapiz As New Pen(Color.Black, 1)
        Dim nX1, nX2, nY1, nY2 As Single
        Dim cFoco As Cursor
        cFoco = Cursor
        Cursor = Cursors.WaitCursor

        ' The bitmap matches panTabla's size, so the labels' Left and Top positions can be used
        ' directly as drawing coordinates.
        graBMP = New Bitmap(Me.panTabla.Width, Me.panTabla.Height)
        grafico = preparaLienzo(graBMP, False)

        '[ Fondo del grafico
        grafico.Clear(panTabla.BackColor)

        ' Full-width horizontal separators are drawn at the top edge of selected lblUso labels,
        ' marking where one group of rows starts.
        nX1 = 0
        nX2 = Me.panTabla.Width - 2
        nY1 = Me.lblUso_03.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nY1 = Me.lblUso_05.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nY1 = Me.lblUso_07.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nY1 = Me.lblUso_09.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nY1 = Me.lblUso_11.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nY1 = Me.lblUso_13.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nY1 = Me.lblUso_15.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nY1 = Me.lblUso_17.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nY1 = Me.lblUso_18.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nY1 = Me.lblUso_19.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nY1 = Me.lblUso_20.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nY1 = Me.lblUso_21.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nY1 = Me.lblUso_23.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        ' Shorter separators start at lblPend_01.Left and run to the right edge, splitting rows
        ' inside a group.
        nX1 = Me.lblPend_01.Left
        nX2 = Me.panTabla.Width - 2
        nY1 = Me.lblPend_02.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nY1 = Me.lblPend_04.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nY1 = Me.lblPend_06.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nY1 = Me.lblPend_08.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nY1 = Me.lblPend_10.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nY1 = Me.lblPend_12.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nY1 = Me.lblPend_14.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nY1 = Me.lblPend_16.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nY1 = Me.lblPend_22.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nY1 = Me.lblPend_24.Top
        nY2 = nY1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)


        ' Vertical lines follow; this one is the left border, running the full panel height.
        nX1 = 0
        nX2 = nX1
        nY1 = 0
        nY2 = Me.panTabla.Height
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2) 'primera a la izq

        nX1 = Me.lblPend_01.Left
        nX2 = nX1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        ' The line at column A's left edge reuses the full height set just above; the lines for
        ' columns B to D then stop at the top of lblDato_21A, because rows 21 to 24 have a single
        ' cell spanning all four columns.
        nX1 = Me.lblDato_01A.Left
        nX2 = nX1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)
        nX1 = Me.lblDato_01B.Left
        nX2 = nX1
        nY1 = 0
        nY2 = Me.lblDato_21A.Top
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nX1 = Me.lblDato_01C.Left
        nX2 = nX1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        nX1 = Me.lblDato_01D.Left
        nX2 = nX1
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        ' The right border is drawn at Width - 2, the same x where the horizontal lines end.
        nX1 = Me.panTabla.Width - 2
        nX2 = nX1
        nY1 = 0
        nY2 = Me.panTabla.Height
        grafico.DrawLine(miLapiz, nX1, nY1, nX2, nY2)

        ' Each label is hidden and its text painted centred on the label's midpoint. Hidden labels
        ' receive no mouse events, so from here on selection comes only through
        ' panTabla_MouseClick.
        For i As Integer = 0 To 83
            Dim aModo As AlineacionesTexto
            aModo = AlineacionesTexto.CC
            aLabel(i).Visible = False
            nX1 = aLabel(i).Left + (aLabel(i).Width / 2)
            nY1 = aLabel(i).Top + (aLabel(i).Height / 2)
            pintaTexto(grafico, nX1, nY1, aLabel(i).Text, aLabel(i).Font, Color.Black, aModo, 0, True)
        Next i
        ']
        cierraLienzo(panTabla, graBMP, True)

        miLapiz.Dispose()
        Cursor = cFoco

    End Sub

#Region "eventos y metodos de eventos"
    ''' <summary>
    ''' Shared handler for both buttons: the index that getIndex reads from the button's name
    ''' decides between accepting (1) and cancelling (any other value).
    ''' </summary>
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim ControlOrigen As Button
        Dim nCaso As Integer
        Dim bGuardar As Boolean

        ControlOrigen = CType(sender, Button)
        nCaso = getIndex(ControlOrigen.Name)
        bGuardar = True
        Select Case nCaso
            Case Is = 1     'Aceptar
                ' The range is checked again before saving; on failure the form stays open and nNC
                ' keeps its previous value.
                bGuardar = DaButi()
                If bGuardar = False Then
                    Exit Sub
                End If
                ' nNC gets the text converted through ToNumber, and CInt rounds any fraction.
                nNC = CInt(txtDatos_1.Text.ToNumber)
                ' bCerrarForm is set on both paths so that FormClosing does not run this handler a
                ' second time.
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Case Else
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End Select
        ' The form is hidden rather than closed, so the caller can still read nNC and DialogResult
        ' afterwards.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Catches closes that did not come from the buttons, such as the window's close box.
    ''' </summary>
    Private Sub frmNumCurva_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If bCerrarForm = False Then
            ' BAceptar_0 is passed as the sender, so the handler takes the same path as a click on
            ' that button; e.Cancel is left alone, so the close then goes ahead.
            BAceptar_Click(BAceptar_0, New EventArgs)
        End If
    End Sub

    Private Sub frmNumCurva_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bOK As Boolean = False

        ' No cell is highlighted at start, and txtDatos_1 is read-only, so its value can only come
        ' from clicking the table.
        Me.panResalte.Visible = False
        Me.txtDatos_1.ReadOnly = True

        With Me
            ' Only X and Y are applied because of BoundsSpecified, so the zero width and height
            ' are ignored and the form is centred on the primary screen.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - .Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - .Height) \ 2, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
        End With

        VScrollBar1.Minimum = 0
        ' The scroll range is the table height minus the visible panFondo height, plus the title
        ' height and a 125-pixel margin.
        VScrollBar1.Maximum = Me.panTabla.Height - Me.panFondo.Height + Me.panTitulos.Height + 125
        ' Steps are a fifth and a half of the range, rounded to Integer, e.g. Maximum 600 gives
        ' 120 and 300; a ScrollBar's Value reaches at most Maximum - LargeChange + 1 through user
        ' input.
        VScrollBar1.SmallChange = VScrollBar1.Maximum / 5
        VScrollBar1.LargeChange = VScrollBar1.Maximum / 2

        txtDatos_1.Text = ""

        ' With the box cleared, this sets the accept button's initial state from the empty value
        ' (0).
        DaButi()
        Return
    End Sub

    ''' <summary>
    ''' Click handler for all 84 value labels; it does the same highlight and selection as
    ''' panTabla_MouseClick, but it only fires while the labels are visible.
    ''' </summary>
    Private Sub lblDato_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDato_12D.MouseClick, lblDato_11D.MouseClick, lblDato_12C.MouseClick, lblDato_11C.MouseClick, lblDato_12B.MouseClick, lblDato_11B.MouseClick, lblDato_12A.MouseClick, lblDato_11A.MouseClick, lblDato_10D.MouseClick, lblDato_09D.MouseClick, lblDato_10C.MouseClick, lblDato_09C.MouseClick, lblDato_10B.MouseClick, lblDato_09B.MouseClick, lblDato_10A.MouseClick, lblDato_09A.MouseClick, lblDato_08D.MouseClick, lblDato_07D.MouseClick, lblDato_08C.MouseClick, lblDato_07C.MouseClick, lblDato_08B.MouseClick, lblDato_07B.MouseClick, lblDato_08A.MouseClick, lblDato_07A.MouseClick, lblDato_06D.MouseClick, lblDato_05D.MouseClick, lblDato_06C.MouseClick, lblDato_05C.MouseClick, lblDato_06B.MouseClick, lblDato_05B.MouseClick, lblDato_06A.MouseClick, lblDato_05A.MouseClick, lblDato_04D.MouseClick, lblDato_03D.MouseClick, lblDato_04C.MouseClick, lblDato_03C.MouseClick, lblDato_04B.MouseClick, lblDato_03B.MouseClick, lblDato_04A.MouseClick, lblDato_03A.MouseClick, lblDato_02D.MouseClick, lblDato_01D.MouseClick, lblDato_02C.MouseClick, lblDato_01C.MouseClick, lblDato_02B.MouseClick, lblDato_01B.MouseClick, lblDato_02A.MouseClick, lblDato_01A.MouseClick, lblDato_16D.MouseClick, lblDato_15D.MouseClick, lblDato_16C.MouseClick, lblDato_15C.MouseClick, lblDato_16B.MouseClick, lblDato_15B.MouseClick, lblDato_16A.MouseClick, lblDato_15A.MouseClick, lblDato_14D.MouseClick, lblDato_13D.MouseClick, lblDato_14C.MouseClick, lblDato_13C.MouseClick, lblDato_14B.MouseClick, lblDato_13B.MouseClick, lblDato_14A.MouseClick, lblDato_13A.MouseClick, lblDato_18D.MouseClick, lblDato_18C.MouseClick, lblDato_18B.MouseClick, lblDato_18A.MouseClick, lblDato_17D.MouseClick, lblDato_17C.MouseClick, lblDato_17B.MouseClick, lblDato_17A.MouseClick, lblDato_22A.MouseClick, lblDato_21A.MouseClick, lblDato_20D.MouseClick, lblDato_20C.MouseClick, lblDato_20B.MouseClick, lblDato_20A.MouseClick, lblDato_19D.MouseClick, lblDato_19C.MouseClick, lblDato_19B.MouseClick, lblDato_19A.MouseClick, lblDato_24A.MouseClick, lblDato_23A.MouseClick
        Dim miLabel As Label
        miLabel = sender
        Me.panResalte.Visible = False
        ' The highlight panel is placed one pixel outside the label on every side, so it covers
        ' the cell with a thin border.
        Me.panResalte.Location = New Point(miLabel.Left - 1, miLabel.Top - 1)
        Me.panResalte.Size = New Size(miLabel.Width + 2, miLabel.Height + 2)

        textoEnPicPic(Me.panResalte, miLabel.Text, "CC", False, True)

        Me.panResalte.Visible = True
        ' Copying the value into txtDatos_1 and calling DaButi immediately updates the accept
        ' button for this value.
        Me.txtDatos_1.Text = miLabel.Text
        DaButi()
    End Sub

    ''' <summary>
    ''' This and the other label mouse handlers below only cast the sender and change no state.
    ''' </summary>
    Private Sub lblDato_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDato_12D.MouseDoubleClick, lblDato_11D.MouseDoubleClick, lblDato_12C.MouseDoubleClick, lblDato_11C.MouseDoubleClick, lblDato_12B.MouseDoubleClick, lblDato_11B.MouseDoubleClick, lblDato_12A.MouseDoubleClick, lblDato_11A.MouseDoubleClick, lblDato_10D.MouseDoubleClick, lblDato_09D.MouseDoubleClick, lblDato_10C.MouseDoubleClick, lblDato_09C.MouseDoubleClick, lblDato_10B.MouseDoubleClick, lblDato_09B.MouseDoubleClick, lblDato_10A.MouseDoubleClick, lblDato_09A.MouseDoubleClick, lblDato_08D.MouseDoubleClick, lblDato_07D.MouseDoubleClick, lblDato_08C.MouseDoubleClick, lblDato_07C.MouseDoubleClick, lblDato_08B.MouseDoubleClick, lblDato_07B.MouseDoubleClick, lblDato_08A.MouseDoubleClick, lblDato_07A.MouseDoubleClick, lblDato_06D.MouseDoubleClick, lblDato_05D.MouseDoubleClick, lblDato_06C.MouseDoubleClick, lblDato_05C.MouseDoubleClick, lblDato_06B.MouseDoubleClick, lblDato_05B.MouseDoubleClick, lblDato_06A.MouseDoubleClick, lblDato_05A.MouseDoubleClick, lblDato_04D.MouseDoubleClick, lblDato_03D.MouseDoubleClick, lblDato_04C.MouseDoubleClick, lblDato_03C.MouseDoubleClick, lblDato_04B.MouseDoubleClick, lblDato_03B.MouseDoubleClick, lblDato_04A.MouseDoubleClick, lblDato_03A.MouseDoubleClick, lblDato_02D.MouseDoubleClick, lblDato_01D.MouseDoubleClick, lblDato_02C.MouseDoubleClick, lblDato_01C.MouseDoubleClick, lblDato_02B.MouseDoubleClick, lblDato_01B.MouseDoubleClick, lblDato_02A.MouseDoubleClick, lblDato_01A.MouseDoubleClick, lblDato_16D.MouseDoubleClick, lblDato_15D.MouseDoubleClick, lblDato_16C.MouseDoubleClick, lblDato_15C.MouseDoubleClick, lblDato_16B.MouseDoubleClick, lblDato_15B.MouseDoubleClick, lblDato_16A.MouseDoubleClick, lblDato_15A.MouseDoubleClick, lblDato_14D.MouseDoubleClick, lblDato_13D.MouseDoubleClick, lblDato_14C.MouseDoubleClick, lblDato_13C.MouseDoubleClick, lblDato_14B.MouseDoubleClick, lblDato_13B.MouseDoubleClick, lblDato_14A.MouseDoubleClick, lblDato_13A.MouseDoubleClick, lblDato_18D.MouseDoubleClick, lblDato_18C.MouseDoubleClick, lblDato_18B.MouseDoubleClick, lblDato_18A.MouseDoubleClick, lblDato_17D.MouseDoubleClick, lblDato_17C.MouseDoubleClick, lblDato_17B.MouseDoubleClick, lblDato_17A.MouseDoubleClick, lblDato_22A.MouseDoubleClick, lblDato_21A.MouseDoubleClick, lblDato_20D.MouseDoubleClick, lblDato_20C.MouseDoubleClick, lblDato_20B.MouseDoubleClick, lblDato_20A.MouseDoubleClick, lblDato_19D.MouseDoubleClick, lblDato_19C.MouseDoubleClick, lblDato_19B.MouseDoubleClick, lblDato_19A.MouseDoubleClick, lblDato_24A.MouseDoubleClick, lblDato_23A.MouseDoubleClick
        Dim miLabel As Label
        miLabel = sender
    End Sub

    Private Sub lblDato_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDato_12D.MouseDown, lblDato_11D.MouseDown, lblDato_12C.MouseDown, lblDato_11C.MouseDown, lblDato_12B.MouseDown, lblDato_11B.MouseDown, lblDato_12A.MouseDown, lblDato_11A.MouseDown, lblDato_10D.MouseDown, lblDato_09D.MouseDown, lblDato_10C.MouseDown, lblDato_09C.MouseDown, lblDato_10B.MouseDown, lblDato_09B.MouseDown, lblDato_10A.MouseDown, lblDato_09A.MouseDown, lblDato_08D.MouseDown, lblDato_07D.MouseDown, lblDato_08C.MouseDown, lblDato_07C.MouseDown, lblDato_08B.MouseDown, lblDato_07B.MouseDown, lblDato_08A.MouseDown, lblDato_07A.MouseDown, lblDato_06D.MouseDown, lblDato_05D.MouseDown, lblDato_06C.MouseDown, lblDato_05C.MouseDown, lblDato_06B.MouseDown, lblDato_05B.MouseDown, lblDato_06A.MouseDown, lblDato_05A.MouseDown, lblDato_04D.MouseDown, lblDato_03D.MouseDown, lblDato_04C.MouseDown, lblDato_03C.MouseDown, lblDato_04B.MouseDown, lblDato_03B.MouseDown, lblDato_04A.MouseDown, lblDato_03A.MouseDown, lblDato_02D.MouseDown, lblDato_01D.MouseDown, lblDato_02C.MouseDown, lblDato_01C.MouseDown, lblDato_02B.MouseDown, lblDato_01B.MouseDown, lblDato_02A.MouseDown, lblDato_01A.MouseDown, lblDato_16D.MouseDown, lblDato_15D.MouseDown, lblDato_16C.MouseDown, lblDato_15C.MouseDown, lblDato_16B.MouseDown, lblDato_15B.MouseDown, lblDato_16A.MouseDown, lblDato_15A.MouseDown, lblDato_14D.MouseDown, lblDato_13D.MouseDown, lblDato_14C.MouseDown, lblDato_13C.MouseDown, lblDato_14B.MouseDown, lblDato_13B.MouseDown, lblDato_14A.MouseDown, lblDato_13A.MouseDown, lblDato_18D.MouseDown, lblDato_18C.MouseDown, lblDato_18B.MouseDown, lblDato_18A.MouseDown, lblDato_17D.MouseDown, lblDato_17C.MouseDown, lblDato_17B.MouseDown, lblDato_17A.MouseDown, lblDato_22A.MouseDown, lblDato_21A.MouseDown, lblDato_20D.MouseDown, lblDato_20C.MouseDown, lblDato_20B.MouseDown, lblDato_20A.MouseDown, lblDato_19D.MouseDown, lblDato_19C.MouseDown, lblDato_19B.MouseDown, lblDato_19A.MouseDown, lblDato_24A.MouseDown, lblDato_23A.MouseDown
        Dim miLabel As Label
        miLabel = sender
    End Sub

    Private Sub lblDato_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDato_12D.MouseEnter, lblDato_11D.MouseEnter, lblDato_12C.MouseEnter, lblDato_11C.MouseEnter, lblDato_12B.MouseEnter, lblDato_11B.MouseEnter, lblDato_12A.MouseEnter, lblDato_11A.MouseEnter, lblDato_10D.MouseEnter, lblDato_09D.MouseEnter, lblDato_10C.MouseEnter, lblDato_09C.MouseEnter, lblDato_10B.MouseEnter, lblDato_09B.MouseEnter, lblDato_10A.MouseEnter, lblDato_09A.MouseEnter, lblDato_08D.MouseEnter, lblDato_07D.MouseEnter, lblDato_08C.MouseEnter, lblDato_07C.MouseEnter, lblDato_08B.MouseEnter, lblDato_07B.MouseEnter, lblDato_08A.MouseEnter, lblDato_07A.MouseEnter, lblDato_06D.MouseEnter, lblDato_05D.MouseEnter, lblDato_06C.MouseEnter, lblDato_05C.MouseEnter, lblDato_06B.MouseEnter, lblDato_05B.MouseEnter, lblDato_06A.MouseEnter, lblDato_05A.MouseEnter, lblDato_04D.MouseEnter, lblDato_03D.MouseEnter, lblDato_04C.MouseEnter, lblDato_03C.MouseEnter, lblDato_04B.MouseEnter, lblDato_03B.MouseEnter, lblDato_04A.MouseEnter, lblDato_03A.MouseEnter, lblDato_02D.MouseEnter, lblDato_01D.MouseEnter, lblDato_02C.MouseEnter, lblDato_01C.MouseEnter, lblDato_02B.MouseEnter, lblDato_01B.MouseEnter, lblDato_02A.MouseEnter, lblDato_01A.MouseEnter, lblDato_16D.MouseEnter, lblDato_15D.MouseEnter, lblDato_16C.MouseEnter, lblDato_15C.MouseEnter, lblDato_16B.MouseEnter, lblDato_15B.MouseEnter, lblDato_16A.MouseEnter, lblDato_15A.MouseEnter, lblDato_14D.MouseEnter, lblDato_13D.MouseEnter, lblDato_14C.MouseEnter, lblDato_13C.MouseEnter, lblDato_14B.MouseEnter, lblDato_13B.MouseEnter, lblDato_14A.MouseEnter, lblDato_13A.MouseEnter, lblDato_18D.MouseEnter, lblDato_18C.MouseEnter, lblDato_18B.MouseEnter, lblDato_18A.MouseEnter, lblDato_17D.MouseEnter, lblDato_17C.MouseEnter, lblDato_17B.MouseEnter, lblDato_17A.MouseEnter, lblDato_22A.MouseEnter, lblDato_21A.MouseEnter, lblDato_20D.MouseEnter, lblDato_20C.MouseEnter, lblDato_20B.MouseEnter, lblDato_20A.MouseEnter, lblDato_19D.MouseEnter, lblDato_19C.MouseEnter, lblDato_19B.MouseEnter, lblDato_19A.MouseEnter, lblDato_24A.MouseEnter, lblDato_23A.MouseEnter
        Dim miLabel As Label
        miLabel = sender
    End Sub

    Private Sub lblDato_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDato_12D.MouseLeave, lblDato_11D.MouseLeave, lblDato_12C.MouseLeave, lblDato_11C.MouseLeave, lblDato_12B.MouseLeave, lblDato_11B.MouseLeave, lblDato_12A.MouseLeave, lblDato_11A.MouseLeave, lblDato_10D.MouseLeave, lblDato_09D.MouseLeave, lblDato_10C.MouseLeave, lblDato_09C.MouseLeave, lblDato_10B.MouseLeave, lblDato_09B.MouseLeave, lblDato_10A.MouseLeave, lblDato_09A.MouseLeave, lblDato_08D.MouseLeave, lblDato_07D.MouseLeave, lblDato_08C.MouseLeave, lblDato_07C.MouseLeave, lblDato_08B.MouseLeave, lblDato_07B.MouseLeave, lblDato_08A.MouseLeave, lblDato_07A.MouseLeave, lblDato_06D.MouseLeave, lblDato_05D.MouseLeave, lblDato_06C.MouseLeave, lblDato_05C.MouseLeave, lblDato_06B.MouseLeave, lblDato_05B.MouseLeave, lblDato_06A.MouseLeave, lblDato_05A.MouseLeave, lblDato_04D.MouseLeave, lblDato_03D.MouseLeave, lblDato_04C.MouseLeave, lblDato_03C.MouseLeave, lblDato_04B.MouseLeave, lblDato_03B.MouseLeave, lblDato_04A.MouseLeave, lblDato_03A.MouseLeave, lblDato_02D.MouseLeave, lblDato_01D.MouseLeave, lblDato_02C.MouseLeave, lblDato_01C.MouseLeave, lblDato_02B.MouseLeave, lblDato_01B.MouseLeave, lblDato_02A.MouseLeave, lblDato_01A.MouseLeave, lblDato_16D.MouseLeave, lblDato_15D.MouseLeave, lblDato_16C.MouseLeave, lblDato_15C.MouseLeave, lblDato_16B.MouseLeave, lblDato_15B.MouseLeave, lblDato_16A.MouseLeave, lblDato_15A.MouseLeave, lblDato_14D.MouseLeave, lblDato_13D.MouseLeave, lblDato_14C.MouseLeave, lblDato_13C.MouseLeave, lblDato_14B.MouseLeave, lblDato_13B.MouseLeave, lblDato_14A.MouseLeave, lblDato_13A.MouseLeave, lblDato_18D.MouseLeave, lblDato_18C.MouseLeave, lblDato_18B.MouseLeave, lblDato_18A.MouseLeave, lblDato_17D.MouseLeave, lblDato_17C.MouseLeave, lblDato_17B.MouseLeave, lblDato_17A.MouseLeave, lblDato_22A.MouseLeave, lblDato_21A.MouseLeave, lblDato_20D.MouseLeave, lblDato_20C.MouseLeave, lblDato_20B.MouseLeave, lblDato_20A.MouseLeave, lblDato_19D.MouseLeave, lblDato_19C.MouseLeave, lblDato_19B.MouseLeave, lblDato_19A.MouseLeave, lblDato_24A.MouseLeave, lblDato_23A.MouseLeave
        Dim miLabel As Label
        miLabel = sender
    End Sub

    Private Sub lblDato_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDato_12D.MouseMove, lblDato_11D.MouseMove, lblDato_12C.MouseMove, lblDato_11C.MouseMove, lblDato_12B.MouseMove, lblDato_11B.MouseMove, lblDato_12A.MouseMove, lblDato_11A.MouseMove, lblDato_10D.MouseMove, lblDato_09D.MouseMove, lblDato_10C.MouseMove, lblDato_09C.MouseMove, lblDato_10B.MouseMove, lblDato_09B.MouseMove, lblDato_10A.MouseMove, lblDato_09A.MouseMove, lblDato_08D.MouseMove, lblDato_07D.MouseMove, lblDato_08C.MouseMove, lblDato_07C.MouseMove, lblDato_08B.MouseMove, lblDato_07B.MouseMove, lblDato_08A.MouseMove, lblDato_07A.MouseMove, lblDato_06D.MouseMove, lblDato_05D.MouseMove, lblDato_06C.MouseMove, lblDato_05C.MouseMove, lblDato_06B.MouseMove, lblDato_05B.MouseMove, lblDato_06A.MouseMove, lblDato_05A.MouseMove, lblDato_04D.MouseMove, lblDato_03D.MouseMove, lblDato_04C.MouseMove, lblDato_03C.MouseMove, lblDato_04B.MouseMove, lblDato_03B.MouseMove, lblDato_04A.MouseMove, lblDato_03A.MouseMove, lblDato_02D.MouseMove, lblDato_01D.MouseMove, lblDato_02C.MouseMove, lblDato_01C.MouseMove, lblDato_02B.MouseMove, lblDato_01B.MouseMove, lblDato_02A.MouseMove, lblDato_01A.MouseMove, lblDato_16D.MouseMove, lblDato_15D.MouseMove, lblDato_16C.MouseMove, lblDato_15C.MouseMove, lblDato_16B.MouseMove, lblDato_15B.MouseMove, lblDato_16A.MouseMove, lblDato_15A.MouseMove, lblDato_14D.MouseMove, lblDato_13D.MouseMove, lblDato_14C.MouseMove, lblDato_13C.MouseMove, lblDato_14B.MouseMove, lblDato_13B.MouseMove, lblDato_14A.MouseMove, lblDato_13A.MouseMove, lblDato_18D.MouseMove, lblDato_18C.MouseMove, lblDato_18B.MouseMove, lblDato_18A.MouseMove, lblDato_17D.MouseMove, lblDato_17C.MouseMove, lblDato_17B.MouseMove, lblDato_17A.MouseMove, lblDato_22A.MouseMove, lblDato_21A.MouseMove, lblDato_20D.MouseMove, lblDato_20C.MouseMove, lblDato_20B.MouseMove, lblDato_20A.MouseMove, lblDato_19D.MouseMove, lblDato_19C.MouseMove, lblDato_19B.MouseMove, lblDato_19A.MouseMove, lblDato_24A.MouseMove, lblDato_23A.MouseMove
        Dim miLabel As Label
        miLabel = sender
    End Sub

    Private Sub lblDato_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDato_12D.MouseUp, lblDato_11D.MouseUp, lblDato_12C.MouseUp, lblDato_11C.MouseUp, lblDato_12B.MouseUp, lblDato_11B.MouseUp, lblDato_12A.MouseUp, lblDato_11A.MouseUp, lblDato_10D.MouseUp, lblDato_09D.MouseUp, lblDato_10C.MouseUp, lblDato_09C.MouseUp, lblDato_10B.MouseUp, lblDato_09B.MouseUp, lblDato_10A.MouseUp, lblDato_09A.MouseUp, lblDato_08D.MouseUp, lblDato_07D.MouseUp, lblDato_08C.MouseUp, lblDato_07C.MouseUp, lblDato_08B.MouseUp, lblDato_07B.MouseUp, lblDato_08A.MouseUp, lblDato_07A.MouseUp, lblDato_06D.MouseUp, lblDato_05D.MouseUp, lblDato_06C.MouseUp, lblDato_05C.MouseUp, lblDato_06B.MouseUp, lblDato_05B.MouseUp, lblDato_06A.MouseUp, lblDato_05A.MouseUp, lblDato_04D.MouseUp, lblDato_03D.MouseUp, lblDato_04C.MouseUp, lblDato_03C.MouseUp, lblDato_04B.MouseUp, lblDato_03B.MouseUp, lblDato_04A.MouseUp, lblDato_03A.MouseUp, lblDato_02D.MouseUp, lblDato_01D.MouseUp, lblDato_02C.MouseUp, lblDato_01C.MouseUp, lblDato_02B.MouseUp, lblDato_01B.MouseUp, lblDato_02A.MouseUp, lblDato_01A.MouseUp, lblDato_16D.MouseUp, lblDato_15D.MouseUp, lblDato_16C.MouseUp, lblDato_15C.MouseUp, lblDato_16B.MouseUp, lblDato_15B.MouseUp, lblDato_16A.MouseUp, lblDato_15A.MouseUp, lblDato_14D.MouseUp, lblDato_13D.MouseUp, lblDato_14C.MouseUp, lblDato_13C.MouseUp, lblDato_14B.MouseUp, lblDato_13B.MouseUp, lblDato_14A.MouseUp, lblDato_13A.MouseUp, lblDato_18D.MouseUp, lblDato_18C.MouseUp, lblDato_18B.MouseUp, lblDato_18A.MouseUp, lblDato_17D.MouseUp, lblDato_17C.MouseUp, lblDato_17B.MouseUp, lblDato_17A.MouseUp, lblDato_22A.MouseUp, lblDato_21A.MouseUp, lblDato_20D.MouseUp, lblDato_20C.MouseUp, lblDato_20B.MouseUp, lblDato_20A.MouseUp, lblDato_19D.MouseUp, lblDato_19C.MouseUp, lblDato_19B.MouseUp, lblDato_19A.MouseUp, lblDato_24A.MouseUp, lblDato_23A.MouseUp
        Dim miLabel As Label
        miLabel = sender
    End Sub

    Private Sub lblTitu_3_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitu_3.MouseClick
        ' A click on lblTitu_3 opens or refreshes the notes window.
        Me.muestraNotas()
    End Sub

    Private Sub lblTitu_3_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitu_3.MouseDoubleClick

    End Sub

    ''' <summary>
    ''' Scrolls by moving panTabla itself: Top = title height - Value - 1, e.g. titles 40 px high
    ''' and Value 100 give Top -61.
    ''' </summary>
    Private Sub VScrollBar1_ValueChanged(sender As Object, e As System.EventArgs) Handles VScrollBar1.ValueChanged
        panTabla.Top = panTitulos.Height - VScrollBar1.Value - 1
    End Sub

    ''' <summary>
    ''' Maps a click on the painted table to a cell using fixed geometry rather than the label
    ''' positions.
    ''' </summary>
    Private Sub panTabla_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles panTabla.MouseClick
        Dim nCol As Integer
        Dim nFila As Integer
        Dim nPos As Integer
        Dim nX As Single
        Dim nY As Single


        ' e.X and e.Y are relative to panTabla, which moves as a whole when scrolling, so the
        ' scroll offset does not need to be subtracted.
        nX = e.X
        nY = e.Y

        ' Rows are assumed to be 22 px high; Int floors, so y = 50 gives row 2.
        nFila = Int(nY / 22)

        ' Data columns are assumed to start at x = 286 and to be 49 px wide; Int floors toward
        ' minus infinity, so x = 250 gives Int(-0.73) = -1, which the range check below rejects.
        nCol = Int((nX - 286) / 49)

        ' Rows 20 to 23 are the single-cell rows and map to indices 80 to 83 whatever the column,
        ' e.g. row 21 gives 81 (lblDato_22A).
        If nFila > 19 Then
            nPos = 60 + nFila
        Else
            ' Same numbering as in cargaLabel, e.g. a click at (350, 50) gives row 2 and column
            ' Int(64/49) = 1, so nPos 9, lblDato_03B.
            nPos = (nFila * 4) + nCol
        End If

        ' nPos is used only after both ranges pass, so clicks below the last row or outside the
        ' four column bands select nothing; for rows 20 to 23 a click in any of the four column
        ' bands selects the same cell.
        If InterCerrado(0, nFila, 23) And InterCerrado(0, nCol, 3) Then
            panResalte.Visible = False
            Me.panResalte.Location = New Point(aLabel(nPos).Left - 1, aLabel(nPos).Top - 1)
            Me.panResalte.Size = New Size(aLabel(nPos).Width + 2, aLabel(nPos).Height + 2)

            textoEnPicPic(Me.panResalte, aLabel(nPos).Text, "CC", False, True)

            Me.panResalte.Visible = True
            Me.txtDatos_1.Text = aLabel(nPos).Text
            DaButi()
        End If
    End Sub


#End Region


End Class

''' <summary>
''' Computes summary statistics of several raster grids over a selected polygon and shows them in a
''' dialog. Calcula clears the result labels and builds, in calculaBool, a boolean mask of the cells
''' whose coordinates fall inside the polygon. It then runs each checked statistic; calculaEleva
''' reads the grid that calculaBool loaded, and every other statistic reads its own grid but filters
''' it through that same mask, so calculaBool must run first. The permeability and land-use routines
''' also store per-class text lines in aResultado, which the detail buttons show in a movable,
''' auto-sized panel. One shared form instance is reused through Instance.
''' </summary>
Public Class frmOperMDT

    ''' <summary>
    ''' Single shared form reused by Instance; it is replaced only when it is Nothing or has been
    ''' disposed.
    ''' </summary>
    Shared ChildInstance As frmOperMDT = Nothing

    Public Event TengoUnSapo(ByVal esaCapa As brimeTec.clsCapa)
    Public Event BotonPulsado(ByVal numBoton As Integer)

    Private   _miFormularioVista    As brimeTec.clsVista

    Private   _miCapaActiva         As brimeTec.clsCapa

    Private   _miElemento           As brimeTec.clsShape

    ''' <summary>
    ''' Per-statistic detail lines, indexed by the number taken from the detail button's name; in
    ''' the code shown, calculaPerme fills entry 4 and calculaUsoSu fills entry 5.
    ''' </summary>
    Private   aResultado(5)()       As String

    ''' <summary>
    ''' Inside/outside mask with the same extents and cell step as aMDT; every statistic reads it
    ''' with its own grid's row and column numbers, which relies on all grids having the same
    ''' dimensions.
    ''' </summary>
    Private   aBool                 As brimeTec.clsMallaBool
    Private   aMDT                  As brimeTec.clsMallaSingle

    ''' <summary>
    ''' Drag state for the detail panel: whether a left-button drag on the title is in progress,
    ''' plus the mouse position recorded when it began.
    ''' </summary>
    Private   bMuevePanta   As Boolean
    Private   nRatonX       As Integer
    Private   nRatonY       As Integer
    Private   nFormuX       As Integer
    Private   nFormuY       As Integer

    Public Property miCapa() As brimeTec.clsCapa
        Get
            miCapa = _miCapaActiva
        End Get
        Set(value As brimeTec.clsCapa)
            _miCapaActiva = value
        End Set
    End Property

    Public Property ElementoSelec() As brimeTec.clsShape
        Get
            ElementoSelec = _miElemento
        End Get
        Set(value As brimeTec.clsShape)
            _miElemento = value
        End Set
    End Property

    Public Property miVista() As brimeTec.clsVista
        Get
            miVista = _miFormularioVista
        End Get
        Set(value As brimeTec.clsVista)
            _miFormularioVista = value
        End Set
    End Property

    Public Sub New(ByVal oVista As brimeTec.clsVista, ByVal   oCapa As brimeTec.clsCapa)
        ' Llamada necesaria para el diseñador.
        _miFormularioVista = oVista
        _miCapaActiva = oCapa
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' When a live instance already exists, oVista and oCapa are ignored and that instance is only
    ''' brought to the front.
    ''' </summary>
    Public Shared Function Instance(ByVal oVista As brimeTec.clsVista, ByVal   oCapa As brimeTec.clsCapa) As frmOperMDT
        ' "Me.IsDisposed" is True if the current instancia of Form2 has been closed.
        ' "ChildInstance Is Nothing" is True if you have’nt created the current instancia of Form2.
        'If there isn’t a "ChildInstance" of the form,
        'or if the Child form has been closed(Disposed)...
        '   Create a NEW "ChildInstance" of the Form.
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmOperMDT(oVista, oCapa)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function

    ''' <summary>
    ''' Returns True only when the element is a polygon, CheckBox3 is checked and calculaBool built
    ''' the mask; otherwise the labels stay empty after the reset and nothing is computed.
    ''' </summary>
    Public Function Calcula(ByVal eseEle As brimeTec.clsShape) As Boolean

        Dim Resultado As Boolean = False

        ' Clears every label and hides the detail buttons and the panel first, so results from a
        ' previous element never remain next to new ones.
        iniciaControles()

        If Not eseEle Is Nothing AndAlso eseEle.Tipo = brimeTec.funCapas.TipoFormas.Poligonos And Me.CheckBox3.Checked Then

            _miElemento = eseEle

            ' Every statistic below depends on aBool and, for elevation, on aMDT, both set here.
            If (calculaBool(eseEle)) Then

                If chkMDT_1.Checked Then
                    calculaEleva(   eseEle)
                End If

                If chkMDT_2.Checked Then
                    calculaPendi(   eseEle)
                End If

                If chkMDT_3.Checked Then
                    calculaNuCur(   eseEle)
                End If

                If chkMDT_4.Checked Then
                    calculaPerme(   eseEle)
                End If

                If chkMDT_5.Checked Then
                    calculaUsoSu(   eseEle)
                End If

                Resultado = True

            End If
        End If

        Calcula = Resultado

    End Function

    ''' <summary>
    ''' Loads the elevation grid for the polygon into aMDT and marks in aBool each cell whose
    ''' coordinate pair lies inside the polygon according to puntoDentro. Returns False when no grid
    ''' is read or it has zero cells, and then the caller skips all statistics.
    ''' </summary>
    Private Function calculaBool(ByVal esePoli As brimeTec.clsShapePoligono) As Boolean

        Dim resultado As Boolean = False

        aMDT = brimeTec.funMDT.lecturaDatosBinaria(funDeclara.sMDE25, esePoli, 0, 0)
        If Not aMDT Is Nothing AndAlso aMDT.Filas * aMDT.Colus > 0 Then

            ' The final True argument is passed to the mask constructor; cells are set to True
            ' only inside the loop below.
            aBool = New brimeTec.clsMallaBool(   aMDT.xMin,          aMDT.yMin,          aMDT.xMax,          aMDT.yMax, _
                                                    aMDT.PasoMallaX,    aMDT.PasoMallaY,    True)

            Dim Fila As Integer
            Dim Colu As Integer
            Dim   X As Double
            Dim   Y As Double

            For Fila = 1 To aMDT.Filas
                For Colu = 1 To   aMDT.Colus
                    ' Column selects the X coordinate and row selects the Y coordinate.
                    X = aMDT.X_UTM(Colu)
                    Y = aMDT.Y_UTM(Fila)
                    If funGene.funTopo.puntoDentro(X, Y, esePoli) Then
                          aBool.Matriz(Fila, Colu) = True
                    End If
                Next
            Next

            resultado = True

        End If

        calculaBool = resultado

    End Function

    ''' <summary>
    ''' Averages the elevation values of the masked cells in aMDT, skipping cells equal to the
    ''' grid's null value, and writes the rounded mean to lblMDT_1.
    ''' </summary>
    Private Sub calculaEleva(ByRef esePoli As brimeTec.clsShapePoligono)

        Dim   Fila As Integer
        Dim   Colu As Integer
        Dim   Valo As Single

        Dim   Tota As Single = 0
        Dim   Cont As Integer = 0

        For Fila = 1 To aMDT.Filas
            For Colu = 1 To   aMDT.Colus
                If aBool.Matriz(Fila, Colu) Then
                    Valo = aMDT.Matriz(Fila, Colu)
                    If Valo <> aMDT.ValorNulo Then
                        Cont += 1
                        Tota += Valo
                    End If
                End If
            Next
        Next

        ' With no valid cell inside the polygon, the label stays empty rather than dividing by
        ' zero.
        If Cont > 0 Then
            lblMDT_1.Text = "Elevación media: " + Math.Round(CDbl(Tota / Cont)).ToString + " m.s.n.m."
        End If

    End Sub

    ''' <summary>
    ''' Averages the values of the masked cells in this grid, keeping only values from 29 to 96
    ''' inclusive and substituting 56 for 94 and 46 for 91 before summing. Example: masked values
    ''' 70, 94 and 200 give (70 + 56) / 2 = 63, because 200 is out of range.
    ''' </summary>
    Private Sub calculaNuCur(ByRef esePoli As brimeTec.clsShapePoligono)

        Dim Rejilla As brimeTec.clsMallaSingle = brimeTec.funMDT.lecturaDatosBinaria(funDeclara.sMDTUE, esePoli, 0, 0)

        Dim   Fila As Integer
        Dim   Colu As Integer
        Dim   Valo As Single

        Dim   Tota As Single = 0
        Dim   Cont As Integer = 0

        For Fila = 1 To Rejilla.Filas
            For Colu = 1 To Rejilla.Colus
                If aBool.Matriz(Fila, Colu) Then
                    Valo = Rejilla.Matriz(Fila, Colu)
                    If funGene.funMates.InterCerrado(29.0F, Valo, 96.0F) Then
                        If Valo = 94 Then
                            Valo = 56
                        ElseIf Valo = 91 Then
                            Valo = 46
                        End If
                        Cont += 1
                        Tota += Valo
                    End If
                End If
            Next
        Next

        If Cont > 0 Then
            lblMDT_3.Text = "Número de curva medio: " + Math.Round(CDbl(Tota / Cont)).ToString
        End If

        ' Releases the grid read for this statistic; the mask and aMDT stay alive for the other
        ' routines.
        Rejilla = Nothing

    End Sub

    ''' <summary>
    ''' Same masked average as calculaEleva, but on this grid and rounded to one decimal place.
    ''' </summary>
    Private Sub calculaPendi(ByRef esePoli As brimeTec.clsShapePoligono)

        Dim Rejilla As brimeTec.clsMallaSingle = brimeTec.funMDT.lecturaDatosBinaria(funDeclara.sMDTPND, esePoli, 0, 0)

        Dim   Fila As Integer
        Dim   Colu As Integer
        Dim   Valo As Single

        Dim   Tota As Single = 0
        Dim   Cont As Integer = 0

        For Fila = 1 To Rejilla.Filas
            For Colu = 1 To Rejilla.Colus
                If aBool.Matriz(Fila, Colu) Then
                    Valo = Rejilla.Matriz(Fila, Colu)
                    If Valo <> Rejilla.ValorNulo Then
                        Cont += 1
                        Tota += Valo
                    End If
                End If
            Next
        Next

        If Cont > 0 Then
            lblMDT_2.Text = "Pendiente media: " + Math.Round(CDbl(Tota / Cont), 1).ToString + " %"
        End If

        Rejilla = Nothing

    End Sub

    ''' <summary>
    ''' Counts masked cells by class, where a raw value v goes to class v - 1 and only raw values
    ''' from 2 to 6 are counted, then reports the weighted mean class and the share of each class.
    ''' </summary>
    Private Sub calculaPerme(ByRef esePoli As brimeTec.clsShapePoligono)

        Dim aCont(5)    As Integer
        Dim Rejilla As brimeTec.clsMallaSingle = brimeTec.funMDT.lecturaDatosBinaria(funDeclara.sMDTPER, esePoli, 0, 0)

        Dim   Fila As Integer
        Dim   Colu As Integer
        Dim   Valo As Integer

        Dim   Tota As Single = 0
        Dim   Cong As Integer
        Dim   Perm As Integer
        Dim   Resultado As String
        Dim   aResult()    As String

        For Fila = 1 To Rejilla.Filas
            For Colu = 1 To Rejilla.Colus
                If aBool.Matriz(Fila, Colu) Then
                    ' Subtracting 1 maps raw values 2 to 6 onto aCont(1) to aCont(5); raw values
                    ' of 1 or less give 0 or below and are skipped.
                    Valo = CInt(Rejilla.Matriz(Fila, Colu) - 1)
                    If Valo > 0 Then
                        aCont(Valo) = aCont(Valo) + 1
                        Tota += 1
                    End If
                End If
            Next
        Next

        If Tota > 0 Then

            ' la técnica de redondeo que aplica Math.Round está fallando !!
            ' se obtienen decimales 3,4999999999 se redondea a 3 pero LO DEBERÍA HACER A 4

            Perm = CInt(Math.Round((aCont(1) * 2 + aCont(2) * 3 + aCont(3) * 4 + aCont(4) * 5 + aCont(5) * 6) / Tota))
            ' The weights 2 to 6 restore the raw values, so Perm is on the raw scale. Example:
            ' aCont(1)=1 and aCont(2)=3 give (2 + 9) / 4 = 2.75, rounded to 3.
            lblMDT_4.Text = "Permeabilidad media: " + funRejillas.valor2Texto(1, Perm)

            ReDim aResult(4)
            For Cong = 1 To 5
                ' Share of one class as a percentage with one decimal, e.g. 3 of 4 cells gives
                ' 75.0, then padded to width 5 by AlinDerecha.
                Resultado = Format(Math.Round(CDbl(aCont(Cong) / Tota * 100), 1), "0.0")
                Resultado = funGene.funCadenas.AlinDerecha(Resultado, 5)
                ' Line index is the class minus 1, while the text for the class is looked up with
                ' its raw value Cong + 1.
                aResult(Cong - 1) = "- " + Resultado + " % - " + funRejillas.valor2Texto(1, Cong + 1)
            Next
            aResultado(4) = aResult

            btnMDT_4.Visible = True

        End If

        Rejilla = Nothing

    End Sub

    ''' <summary>
    ''' Counts masked cells per land-use code from 8 to 129, labels the most frequent code, and
    ''' stores up to five codes with their percentages in aResultado(5).
    ''' </summary>
    Private Sub calculaUsoSu(ByRef esePoli As brimeTec.clsShapePoligono)

        Dim aCont(129)  As Integer
        Dim   aMax(5)   As Integer
        Dim Rejilla As brimeTec.clsMallaSingle = brimeTec.funMDT.lecturaDatosBinaria(funDeclara.sMDTUSO, esePoli, 0, 0)

        Dim   Esta As Boolean
        Dim   Fila As Integer
        Dim   Colu As Integer
        Dim    uso As Integer
        Dim   Cont As Integer
        Dim      j As Integer
        Dim  Total As Integer = 0
        Dim  Resul As String
        Dim aResult() As String

        For Fila = 1 To Rejilla.Filas
            For Colu = 1 To Rejilla.Colus
                If aBool.Matriz(Fila, Colu) Then
                    uso = CInt(Rejilla.Matriz(Fila, Colu))
                    If funGene.funMates.InterCerrado(8, uso, 129) Then
                        aCont(uso) = aCont(uso) + 1
                        Total += 1
                    End If
                End If
            Next
        Next

        If Total > 0 Then

            ' Picks up to five codes in decreasing count order. For each rank, it takes the
            ' largest count that is strictly lower than every count already chosen. Example:
            ' counts 50, 30, 30 and 10 pick 50, 30 and 10; the second code with 30 is never picked
            ' because it is not lower than the first 30.
            For Fila = 1 To 5
                Cont = 0
                For Colu = 8 To 129
                    If aCont(Colu) > Cont Then
                        Esta = True
                        For j = 1 To Fila - 1
                            If aCont(Colu) >= aCont(aMax(j)) Then
                                Esta = False
                                Exit For
                            End If
                        Next
                        If Esta Then
                            Cont = aCont(Colu)
                            uso = Colu
                        End If
                    End If
                Next
                ' j ends as the number of codes picked. When a rank finds no candidate the search
                ' stops early, and j is the previous rank.
                If Cont > 0 Then
                    j = Fila
                    aMax(Fila) = uso
                Else
                    j = Fila - 1
                    Exit For
                End If
            Next

            If j > 0 Then

                lblMDT_5.Text = "Uso más frecuente: " + funRejillas.valor2Texto(2, aMax(1))

                ' aResult holds exactly j lines, ordered from most to least frequent.
                ReDim aResult(j - 1)
                For Fila = 1 To j
                    ' Percentage of all counted cells, not only of the listed codes, so the five
                    ' lines can add up to less than 100.
                    Resul = Format(Math.Round(aCont(aMax(Fila)) / Total * 100, 1), "0.0")
                    Resul = funGene.funCadenas.AlinDerecha(Resul, 5)
                    aResult(Fila - 1) = "- " + Resul + " % - " + funRejillas.valor2Texto(2, aMax(Fila))
                Next
                aResultado(5) = aResult

                btnMDT_5.Visible = True
            End If
        End If

        Rejilla = Nothing

    End Sub

    ''' <summary>
    ''' Resets the five result labels, hides their detail buttons and hides the detail panel.
    ''' </summary>
    Private Sub iniciaControles()

        btnMDT_1.Visible = False
        lblMDT_1.Text = ""
        btnMDT_2.Visible = False
        lblMDT_2.Text = ""
        btnMDT_3.Visible = False
        lblMDT_3.Text = ""
        btnMDT_4.Visible = False
        lblMDT_4.Text = ""
        btnMDT_5.Visible = False
        lblMDT_5.Text = ""

        CtlPanelRelleno4.Visible = False

    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shared handler for the five detail buttons. The index taken from the button name picks both
    ''' the aResultado entry and the panel title.
    ''' </summary>
    Private Sub btnMDT_Click(sender As Object, e As EventArgs) Handles btnMDT_1.Click, btnMDT_2.Click, _
                                                                       btnMDT_3.Click, btnMDT_4.Click, _
                                                                       btnMDT_5.Click

        Dim          B As System.Windows.Forms.Button = CType(sender, System.Windows.Forms.Button)
        Dim        Num As Integer = funGene.funMisce.getIndex(B.Name)

        ' Graphics from the list box is used only to measure text, and it is disposed at the end
        ' of the handler.
        Dim   Objet_Gra As Graphics = ListBox1.CreateGraphics
        Dim   Item_Wid  As Single
        Dim   Item_Tot  As Single
        Dim   Item_Hei  As Single

        Dim  Texto As String

        ListBox1.Items.Clear()
        
        If aResultado(Num).Length > 0 Then

            Item_Tot = 0
            ' Panel width is the widest line in the list box font.
            For Each Texto In aResultado(Num)
                Item_Wid = Objet_Gra.MeasureString(Texto, ListBox1.Font).Width
                If Item_Wid > Item_Tot Then
                    Item_Tot = Item_Wid
                End If
            Next

            If Item_Tot > 0 Then
                ListBox1.Items.AddRange(aResultado(Num))

                Select Case Num
                    Case 1 : Me.lblTitulo.Text = "Elevaciones"
                    Case 2 : Me.lblTitulo.Text = "Pendientes"
                    Case 3 : Me.lblTitulo.Text = "Número de curva"
                    Case 4 : Me.lblTitulo.Text = "Permeabilidades"
                    Case 5 : Me.lblTitulo.Text = "Usos del suelo"
                End Select

                ' Height is a fixed 25 plus the first line's height times the line count. Example:
                ' 5 lines of height 13 give 90, which the minimum below raises to 103.
                Item_Hei = 25 + Objet_Gra.MeasureString(aResultado(Num)(0), ListBox1.Font).Height * aResultado(Num).Length

                ' Size is clamped to at least 170 by 103.
                Item_Tot = funGene.funMates.fMax(Item_Tot, 170.0F)
                Item_Hei = funGene.funMates.fMax(Item_Hei, 103.0F)
                CtlPanelRelleno4.Width = CInt(Item_Tot)
                CtlPanelRelleno4.Height = CInt(Item_Hei)

                ' Centres and reparents the panel only when it is hidden, so a panel the user has
                ' dragged keeps its place when another detail is opened.
                If Not CtlPanelRelleno4.Visible Then
                    CtlPanelRelleno4.Top = (Me.Height - CtlPanelRelleno4.Height) \ 2
                    CtlPanelRelleno4.Left = (Me.Width - CtlPanelRelleno4.Width) \ 2
                    CtlPanelRelleno4.Parent = Me
                End If

                CtlPanelRelleno4.Visible = True

            End If

        End If

        Objet_Gra.Dispose()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        CtlPanelRelleno4.Visible = False
    End Sub

    ''' <summary>
    ''' Only the label and colour change here; Calcula reads Checked directly to decide whether to
    ''' compute.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged

        If CheckBox3.Checked Then
            CheckBox3.Text = "Desactivar"
            CheckBox3.ForeColor = System.Drawing.Color.Red
        Else
            CheckBox3.Text = "Activar"
            CheckBox3.ForeColor = System.Drawing.Color.Green
        End If

    End Sub

    ''' <summary>
    ''' Drops the mask and elevation grid when the form closes.
    ''' </summary>
    Private Sub frmOperMDT_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        aMDT = Nothing
        aBool = Nothing
    End Sub

    ''' <summary>
    ''' Each statistic group is enabled only when its funDeclara source setting is not empty.
    ''' </summary>
    Private Sub frmOperMDT_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Height = 312
        iniciaControles()
        grdMDT_1.Enabled = (funDeclara.sMDE25 <> "")
        grdMDT_2.Enabled = (funDeclara.sMDTPND <> "")
        grdMDT_3.Enabled = (funDeclara.sMDTUE <> "")
        grdMDT_4.Enabled = (funDeclara.sMDTPER <> "")
        grdMDT_5.Enabled = (funDeclara.sMDTUSO <> "")
    End Sub

    Private Sub lblTitulo_Click(sender As Object, e As EventArgs) Handles lblTitulo.Click

    End Sub

    ''' <summary>
    ''' Records where the left button went down on the title, as the reference point for the drag.
    ''' </summary>
    Private Sub lblTitulo_MouseDown(sender As Object, e As MouseEventArgs) Handles lblTitulo.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            bMuevePanta = True
            nRatonX = e.X
            nRatonY = e.Y
        End If
    End Sub

    Private Sub lblTitulo_MouseMove(sender As Object, e As MouseEventArgs) Handles lblTitulo.MouseMove
        If bMuevePanta Then
            ' New position equals the current position plus the mouse movement since the press,
            ' clamped at 0 so the panel cannot move past the form's left or top edge.
            nFormuX = funGene.funMates.fMax(0, CtlPanelRelleno4.Left - nRatonX + e.X)
            nFormuY = funGene.funMates.fMax(0, CtlPanelRelleno4.Top - nRatonY + e.Y)
            CtlPanelRelleno4.Location = New Point(nFormuX, nFormuY)
        End If
    End Sub

    ''' <summary>
    ''' Releasing any button ends the drag.
    ''' </summary>
    Private Sub lblTitulo_MouseUp(sender As Object, e As MouseEventArgs) Handles lblTitulo.MouseUp
        bMuevePanta = False
    End Sub

End Class

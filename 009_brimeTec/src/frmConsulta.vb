' A dialog for building a filter expression for a layer's table. The user clicks operator buttons,
' field names and distinct field values, and each click is spliced into the rich text box at the
' caret. On load it reloads a DBF-backed table, applies the language texts, shows the current
' filter for the chosen action and lists the table's fields. Picking a field fills the second list
' with that field's unique values, quoted according to type. Action 1 writes the text to the
' layer's selection filter and refreshes the view without closing. Action 2 writes it to the table
' filter and closes with OK. Every close unloads the DBF table and hides the form.
Partial Public Class frmConsulta
    Inherits braraZo.ctlFormRelleno

#Region "ATRIBUTOS"

    '------------------------------------
    'acciones
    '------------------------------------
    'accion 1,2
    '------------------------------------
    Dim _Accion As Integer

    '------------------------------------
    'El MAPA contenedor
    '------------------------------------
    'accion 0,1
    '------------------------------------
    Dim _Vista As clsVista

    '------------------------------------
    'objeto CAPA a tratar
    '------------------------------------
    Dim _miCapa As clsCapaShape
    Dim _miTabla As funGene.clsTabla
    ''' <summary>
    ''' Reset to False in Load and set to True by any press of cmdOpera_1; the exit button uses it
    ''' to return OK when a filter was applied, or Cancel otherwise.
    ''' </summary>
    Dim bValido As Boolean         'True indica que hay Algo y sus extremos han de estar definido para ser valido

#End Region

    ''' <summary>
    ''' Takes the view's active layer and its table, so the view must have an active layer; action 1
    ''' later refreshes this stored view.
    ''' </summary>
    Public Sub New(ByVal esaVista As clsVista, ByVal nAccion As Integer)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        _Accion = nAccion
        _Vista = esaVista
        _miCapa = _Vista.capaActiva
        _miTabla = _miCapa.TablaCapa
    End Sub
    ''' <summary>
    ''' Works on a layer given directly and keeps no view.
    ''' </summary>
    Public Sub New(ByVal esaCapa As clsCapa, ByVal nAccion As Integer)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        _Accion = nAccion
        _Vista = Nothing
        _miCapa = esaCapa
        _miTabla = _miCapa.TablaCapa
    End Sub

    ''' <summary>
    ''' The thread's UI culture is set before any resource is read, so the strings come from the
    ''' library language. The title and button captions depend on the action, and an unknown action
    ''' blanks all three; any failure is passed to idiomaError.
    ''' </summary>
    Private Sub Establecer_Idioma()

        Try
            Dim elIdioma As New Resources.ResourceManager(GetType(frmConsulta))
            'fuerza el cambio del cultureinfo del thread de la form con reference a resources cambia idioma
            'ver formulario efecto viendo las m y millas del maximumsizeprecision
            '------------------------------
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(idiomaDeLaLibreria)

            Me.Text = elIdioma.GetString("titulo") & " " & _miCapa.Nombre
            Select Case _Accion
                Case 1
                    Me.Text = elIdioma.GetString("titu_1") & " " & _miCapa.Nombre
                    Me.cmdOpera_1.Text = elIdioma.GetString("cmd_1")
                    Me.cmdOpera_2.Text = funGene.APLI_GENE_ITEM_SALIR
                Case 2
                    Me.Text = elIdioma.GetString("titu_2") & " " & _miCapa.Nombre
                    Me.cmdOpera_1.Text = funGene.APLI_GENE_ITEM_ACEPTAR
                    Me.cmdOpera_2.Text = funGene.APLI_GENE_ITEM_CANCELAR
                Case Else
                    Me.Text = ""
                    Me.cmdOpera_1.Text = ""
                    Me.cmdOpera_2.Text = ""
            End Select
            Me.cmdOpera_0.Text = elIdioma.GetString("cmd_0")


            Me.Label1.Text = elIdioma.GetString("lab_1")
            Me.Label11.Text = elIdioma.GetString("lab_11")

        Catch ex As Exception
            funGene.idiomaError(idiomaDeLaLibreria)
        End Try

    End Sub

#Region "UTILIDADES"

    ''' <summary>
    ''' Removes any selected text, pads the new piece with one space on each side, and inserts it
    ''' where the selection began. For example, with text "A=1", the caret at 1 and "AND", the
    ''' result is "A" &amp; " AND " &amp; "=1" = "A AND =1". The caret then moves to the end of the
    ''' text.
    ''' </summary>
    Private Sub MeteTexto(ByRef sCadena As String)
        Dim nIni As Integer
        Dim nPos As Integer

        nIni = rchText.SelectionStart
        'borrar selectlen
        If rchText.SelectionLength > 0 Then
            rchText.Text = Mid$(rchText.Text, 1, nIni) & Mid$(rchText.Text, nIni + 1 + rchText.SelectionLength)
        End If

        ' sCadena is ByRef, so this padding would be written back to a caller that passes a
        ' variable.
        sCadena = " " & sCadena & " "

        nPos = nIni
        Select Case nPos
            Case 0
                rchText.Text = sCadena & rchText.Text
            ' Position equal to the text length means the caret is at the end, so the piece is
            ' simply appended.
            Case Len(rchText.Text)
                rchText.Text = rchText.Text & sCadena
            Case Else
                rchText.Text = Mid$(rchText.Text, 1, nIni) & sCadena & Mid$(rchText.Text, nIni + 1)
        End Select
        rchText.SelectionStart = Len(rchText.Text)

    End Sub

#End Region

#Region "EVENTOS CONTROLES"

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' WM_SYSCOMMAND (&H112) whose command, masked with &HFFF0, is SC_SIZE (&HF000) is
        ' swallowed, so the form cannot be resized through the system command; all other messages
        ' go to the base class.
        If m.Msg = &H112 AndAlso ((m.WParam.ToInt32 And &HFFF0) = &HF000) Then
            'interceptado redimensionado del formulario
            Return
        End If
        MyBase.WndProc(m)
    End Sub

    Private Sub btnOperador_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOperador_0.Click, btnOperador_4.Click, btnOperador_5.Click, btnOperador_3.Click, btnOperador_2.Click, btnOperador_11.Click, btnOperador_10.Click, btnOperador_1.Click, btnOperador_9.Click, btnOperador_8.Click, btnOperador_7.Click, btnOperador_6.Click
        Dim oBoton As System.Windows.Forms.Button
        Dim nIndex As Integer

        oBoton = CType(sender, System.Windows.Forms.Button)
        nIndex = funGene.funMisce.getIndex(oBoton.Name)

        ' The extra parentheses pass a copy; without them VB would write the padded string back
        ' into the button's Text property.
        MeteTexto((oBoton.Text))
    End Sub

    Private Sub cmdOpera_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOpera_0.Click, cmdOpera_2.Click, cmdOpera_1.Click
        Dim oBoton As System.Windows.Forms.Button
        Dim nIndex As Integer
        Dim bDone As Boolean

        oBoton = CType(sender, System.Windows.Forms.Button)
        ' The button's index is taken from its name: 0 clears the text, 1 applies the filter, 2
        ' exits.
        nIndex = funGene.funMisce.getIndex(oBoton.Name)
        bDone = False

        Select Case nIndex
            Case 0
                'borrar Contenido de la QueTexto
                rchText.Text = ""
            Case 1
                Select Case _Accion
                    Case 1
                        'filtrar resultados vista
                        _miCapa.FiltroSeleccion = rchText.Text
                        _Vista.RefrescaEstaVista(True, True)
                    Case 2
                        'critterio de filtro capa
                        _miCapa.FiltroTabla = rchText.Text
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        bDone = True
                End Select
                ' Marks that a filter was applied at least once, so a later exit reports OK even
                ' for action 1, which stays open.
                bValido = True
            Case 2
                If (bValido) Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                End If
                bDone = True
        End Select
        If (bDone) Then
            'comprueba si es una tabla dbf para descargarla debido a la forma de acceso dim 
            If (TypeOf _miTabla Is clsTablaDBF) Then
                CType(_miTabla, clsTablaDBF).DBFdescarga()
            End If
            Me.Hide()

        End If

    End Sub


    Private Sub frmConsulta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim oCampo As funGene.clsCampo
        Dim sCadena As String

        ' Cleared on each load so OK is only returned for filters applied during this showing.
        bValido = False

        'comprueba si es una tabla dbf para recargarla de la forma de acceso dim 
        If (TypeOf _miTabla Is clsTablaDBF) Then
            CType(_miTabla, clsTablaDBF).DBFrecarga()
        End If

        Establecer_Idioma()

        Select Case _Accion
            Case 1
                'filtrar resultados vista
                sCadena = _miCapa.FiltroSeleccion
            Case 2
                'critterio de filtro capa
                sCadena = _miCapa.FiltroTabla
            Case Else
                'accion 0  ver mas adelante
                sCadena = ""
        End Select
        ' A filter of "*", even with surrounding spaces such as " * ", is shown as an empty box.
        If (sCadena.Trim = "*") Then
            rchText.Text = ""
        Else
            rchText.Text = sCadena
        End If

        ListBox1.Items.Clear()
        ' Field names come from camposTabla(True) and are inserted by double-click.
        For Each oCampo In _miTabla.camposTabla(True)
            ListBox1.Items.Add(oCampo.Nombre)
        Next

    End Sub

    Private Sub ListBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseClick

    End Sub

    Private Sub ListBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDoubleClick
        ' Inserts the selected field name, trimmed, at the caret.
        MeteTexto(Trim(ListBox1.Text))
    End Sub

    ''' <summary>
    ''' Last field whose values were listed, used to skip reloading when the same field is
    ''' reselected.
    ''' </summary>
    Dim bf As String
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim oCampo As funGene.clsCampo
        Dim oListaDatos As ArrayList
        Dim sComillas As String
        Dim sDatoTabla As String
        Dim sTipo As String

        'evita el recorrido de datos si es el mismo campo
        If (bf <> CType(ListBox1.SelectedItem, String)) Then

            bf = CStr(ListBox1.SelectedItem)
            ListBox2.Items.Clear()
            If (bf <> "") Then
                oCampo = _miTabla.buscaCampo(bf)
                If (Not oCampo Is Nothing) Then
                    ' ValUnico supplies the distinct values of the field that fill ListBox2.
                    oListaDatos = _miTabla.ValUnico(bf, True)
                    sTipo = funGene.funDataBase.TipoOleDB2TipoDBF(oCampo.TipoOleDB)
                    ' Fields whose DBF type is "C" or "D" get their values wrapped in single
                    ' quotes; every other type is listed bare.
                    Select Case sTipo
                        Case "C"
                            sComillas = Chr(39)
                        Case "D"
                            sComillas = Chr(39)
                        Case Else
                            sComillas = ""
                    End Select
                    If (oListaDatos.Count > 0) Then
                        For Each sDatoTabla In oListaDatos
                            ' Embedded quotes are doubled so each item is a valid literal; for
                            ' example, O'Neil becomes 'O''Neil'.
                            ListBox2.Items.Add(sComillas & Replace(sDatoTabla, "'", "''") & sComillas)
                        Next
                    End If

                End If
            End If

        End If
    End Sub

    Private Sub ListBox2_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox2.MouseDoubleClick
        ' Inserts the selected value, already quoted for its type, at the caret.
        MeteTexto(Trim(ListBox2.Text))

    End Sub

    Private Sub ListBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.SelectedIndexChanged

    End Sub
#End Region


End Class

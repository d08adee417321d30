' Shows a dialog where the user builds a filter expression for a layer's table, either its
' selection filter (action 1) or its table filter (action 2). The constructor stores the layer and
' calls DBFrecarga for shape layers. Load sets the language, centres the form and fills the text
' box and field list from the layer. Operator buttons and double-clicks on a field name or value
' insert text at the caret through meteTexto, and each one marks the text as changed. Accept and
' Cancel set DialogResult and hide the form, FormClosing turns any other close into Cancel, and
' the caller then reads TextoFiltro.
Option Strict On
Option Explicit On 

Imports System.Resources
Imports System.Globalization
Imports System.Threading
Imports funGene
Imports funGene.clsDialogo
Imports funGene.funMisce
Imports funGene.braraZo
Imports funGene.funExtensiones
Imports funGene.funDeclara
Imports funGene.clsTabla
Imports funGene.clsCampo
Imports funGene.funDataBase
Imports funGDI
Imports funGDI.funRelleno.tipoGradiente
Imports funGDI.funRelleno.tipoRelleno
Imports funGDI.funOpera_GDI
Imports funGDI.funGDI
Imports funGDI.funMaquetacion
Imports funGDI.funDeclara_GDI
Imports funTrasero
Imports belroNor
Imports funCapas

Public Class frmConsulta_2
    ''' <summary>
    ''' 1 edits the layer's selection filter and 2 its table filter; any other value gives an empty
    ''' title and an empty starting filter.
    ''' </summary>
    Dim _Accion As Integer
    Dim _miCapa As clsCapa
    Dim _miTabla As clsTabla
    Dim bValido As Boolean = False
    Dim bMeMeto As Boolean
    ''' <summary>
    ''' Set by either button path just before DialogResult, so FormClosing can tell a requested
    ''' close from any other close.
    ''' </summary>
    Dim bCerrarForm As Boolean = False
    ''' <summary>
    ''' Set only when Accept is refused. While it is True, FormClosing cancels every close until a
    ''' button click clears it.
    ''' </summary>
    Dim bOtraVezNo As Boolean = False
    ''' <summary>
    ''' True once any button, Clear or double-click has changed the text. DaButi uses it to enable
    ''' Accept.
    ''' </summary>
    Dim bHayCambios As Boolean
    Dim elToolTip As ToolTip
    Dim sIdioma As String = "es-ES"

    'Se establece el Idioma del formulario, según esté establecido en la variable global
    '-----------------------------------------------------------------------------
    Private Sub Establecer_Idioma()
        '-----------------------------------------------------------------------------
        Dim Res_001 As ResourceManager = New ResourceManager(GetType(frmConsulta_2))

        Try
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sIdioma)

            ' The title is a resource prefix plus the layer name. It is built here, after Load has
            ' set sIdioma.
            Select Case _Accion
                Case 1
                    Me.Text = Res_001.GetString("titu_1") & " " & _miCapa.Nombre
                Case 2
                    Me.Text = Res_001.GetString("titu_2") & " " & _miCapa.Nombre
                Case Else
                    Me.Text = ""
            End Select

            cmdOpera_0.Text = Res_001.GetString("cmd_0")
            cmdOpera_1.Text = Res_001.GetString("cmd_1")
            Label1.Text = Res_001.GetString("lab_1")
            Label11.Text = Res_001.GetString("lab_11")

            btnAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            btnAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            elToolTip.SetToolTip(btnAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(btnAceptar_0, APLI_GENE_ITEM_CANCELAR)
            elToolTip.SetToolTip(cmdOpera_0, Res_001.GetString("tool_0"))
            elToolTip.SetToolTip(cmdOpera_1, Res_001.GetString("tool_1"))

        Catch ex As Exception
            idiomaError(sIdioma)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the text box exactly as it stands. That can be an empty string after Clear, or a
    ''' starting "*" that iniFormu turned into empty text.
    ''' </summary>
    Public ReadOnly Property TextoFiltro() As String
        Get
            TextoFiltro = rchText.Text
        End Get
    End Property
    ''' <summary>
    ''' For shape layers the table is cast to clsTablaDBF and DBFrecarga is called. It is paired
    ''' with the DBFdescarga call in FormClosing, which runs only when a close goes through.
    ''' </summary>
    Public Sub New(ByVal esaCapa As clsCapa, ByVal nAccion As Integer)

        InitializeComponent()

        _Accion = nAccion
        _miCapa = esaCapa

        _miTabla = _miCapa.TablaCapa

        If _miCapa.Tipo_Capa = funCapas.TipoCapa.tipoShape Then
            DirectCast(_miTabla, clsTablaDBF).DBFrecarga()
        End If
    End Sub

    Function DaButi() As Boolean
        Dim siValido As Boolean = bHayCambios

        ' Accept stays disabled until a button, Clear or a double-click changes the text.
        ' iniFormu resets bHayCambios to False.
        btnAceptar_1.Enabled = siValido
        Return siValido
    End Function


    Private Sub iniFormu()
        '-------------------------------------------------------
        Dim miCampo As clsCampo
        Dim sFiltro As String

        Select Case _Accion
            Case 1
                sFiltro = DirectCast(_miCapa, clsCapaShape).FiltroSeleccion

            Case 2
                sFiltro = DirectCast(_miCapa, clsCapaShape).FiltroTabla

            Case Else
                sFiltro = ""

        End Select


        ' A stored filter of "*", with or without spaces around it, means no filter and is shown
        ' as an empty box.
        If sFiltro.Trim = "*" Then
            rchText.Text = ""
        Else
            rchText.Text = sFiltro
        End If


        ListBox1.Items.Clear()
        ' Fills the field list that the value list and double-click insertion depend on.
        For Each miCampo In _miTabla.camposTabla(True)
            ListBox1.Items.Add(miCampo.Nombre)
        Next

        bValido = False
        bHayCambios = False
    End Sub

    ''' <summary>
    ''' ByRef means a caller that passes a variable gets it back padded with spaces. Example: text
    ''' "A=1" with "=" selected (start 1, length 1) first becomes "A1", then inserting "&lt;" at 1
    ''' gives "A" &amp; " &lt; " &amp; "1" = "A &lt; 1".
    ''' </summary>
    Private Sub meteTexto(ByRef sCadena As String)
        Dim ele As Integer = rchText.SelectionStart

        Dim sNuevoTexto As String

        ' por si hubiera que reemplazar
        If rchText.SelectionLength > 0 Then
            rchText.Text = Mid$(rchText.Text, 1, ele) & Mid$(rchText.Text, ele + 1 + rchText.SelectionLength)
        End If

        sCadena = " " & sCadena & " "

        Select Case (ele)
            '--------------
            Case 0
                sNuevoTexto = sCadena & rchText.Text
                '--------------
            Case Len(rchText.Text)
                sNuevoTexto = rchText.Text & sCadena
                '--------------
            Case Else
                sNuevoTexto = Mid$(rchText.Text, 1, ele) & sCadena & Mid$(rchText.Text, ele + 1)
                '--------------
        End Select

        rchText.Text = sNuevoTexto
        ' The caret always moves to the end, not to just after the inserted text.
        rchText.SelectionStart = Len(rchText.Text)

    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar_0.Click, btnAceptar_1.Click
        '------------------------------------------------------------------------------
        Dim btn As Button = CType(sender, Button)
        Dim ele As Integer = getIndex(btn.Name)

        Dim siCerrar As Boolean = True

        bOtraVezNo = False

        ' Index 1 is the button Establecer_Idioma labels Accept. Any other index takes the Cancel
        ' path.
        If ele = 1 Then
            siCerrar = DaButi()
            '---------
            If siCerrar Then
                ' This must be set before DialogResult, or FormClosing would treat the close as
                ' unrequested and cancel it.
                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                ' Leaves the form open. The flag makes FormClosing refuse any close that follows.
                bOtraVezNo = True
                Exit Sub
            End If
        Else
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        ' The form is only hidden, so the caller can still read TextoFiltro after ShowDialog
        ' returns.
        Me.Hide()
    End Sub

    Private Sub btnOperador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOperador_11.Click, btnOperador_10.Click, btnOperador_9.Click, btnOperador_8.Click, btnOperador_7.Click, btnOperador_6.Click, btnOperador_5.Click, btnOperador_4.Click, btnOperador_3.Click, btnOperador_2.Click, btnOperador_1.Click, btnOperador_0.Click
        '------------------------------------------------------------------------------
        Dim btn As Button = CType(sender, Button)
        Dim ele As Integer = getIndex(btn.Name)

        Dim sOperador As String = btn.Text
        meteTexto(sOperador)
        bHayCambios = True

        DaButi()
    End Sub

    Private Sub cmdOpera_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpera_0.Click, cmdOpera_1.Click
        '----------------------------------------------------------------------------
        Dim boton As Boolean
        Dim btn As Button = CType(sender, Button)
        Dim ele As Integer = getIndex(btn.Name)

        Select Case ele
            '--------
            Case 0
                ' Clearing counts as a change, so Accept becomes enabled even though the filter is
                ' now empty.
                rchText.Text = ""
                bHayCambios = True
                DaButi()
            '--------
            Case 1
                Dim filtro As String = rchText.Text
                boton = True

                Try
                    ' An empty or "*" filter ends the test silently, with no message.
                    If filtro.Trim = "" Then
                        Exit Sub
                    End If

                    If filtro.Trim = "*" Then
                        Exit Sub
                    End If

                    Dim filas As DataRow()
                    ' Only the row count is used. The test does not change the stored filter; a
                    ' count of zero and an exception each show their own message.
                    filas = _miTabla.filtraTabla(filtro)
                    If filas.Count = 0 Then
                        MessageBox.Show(APLI_GENE_AVISO117, ToUpperFirst(APLI_GENE_AVISO88), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show(APLI_GENE_AVISO118, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                Catch e1 As Exception
                    MessageBox.Show(APLI_GENE_AVISO116, ToUpperFirst(APLI_GENE_ITEM_ERROR), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
        End Select
    End Sub

    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '----------------------------------------------------------------------------------
        If bOtraVezNo Then
            e.Cancel = True
        Else
            ' A close not started by a button, such as the window's close box, is sent down the
            ' Cancel path. That path sets bCerrarForm and DialogResult Cancel and hides the form,
            ' while this close attempt is itself cancelled.
            If Not bCerrarForm Then
                btnAceptar_Click(btnAceptar_0, New System.EventArgs())
                e.Cancel = True
            End If
        End If

        ' DBFdescarga runs only when the close really goes through, so a refused close leaves the
        ' table as the constructor loaded it.
        If Not e.Cancel Then
            If _miCapa.Tipo_Capa = funCapas.TipoCapa.tipoShape Then
                '------------------------------------------------
                DirectCast(_miTabla, clsTablaDBF).DBFdescarga()
            End If
        End If
    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The tooltip must exist before Establecer_Idioma calls SetToolTip; otherwise its catch
        ' would report a language error.
        elToolTip = New ToolTip
        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()

        ' Centres on the primary screen. Example: a screen 1920 wide and a form 600 wide give X =
        ' (1920 - 600) \ 2 = 660.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)

        iniFormu()
        bMeMeto = True

        ' iniFormu has just reset bHayCambios, so Accept starts disabled.
        DaButi()
    End Sub

    Private Sub ListBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDoubleClick
        '----------------------------------------------------------------------------------------------------------------
        meteTexto(Trim(ListBox1.Text))
        bHayCambios = True

        DaButi()
    End Sub

    ''' <summary>
    ''' The last field whose values were listed. Selecting the same field again skips rebuilding
    ''' ListBox2.
    ''' </summary>
    Dim ce As String
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        '-----------------------------------------------------------------------------------------------------------------------------------

        If ce = CStr(ListBox1.SelectedItem) Then
            Exit Sub
        End If

        ce = CStr(ListBox1.SelectedItem)

        ListBox2.Items.Clear()

        If ce = "" Then
            Exit Sub
        End If


        Dim campoHay As clsCampo = _miTabla.buscaCampo(ce)

        If campoHay Is Nothing Then
            Exit Sub
        End If


        Dim tvColumn As ArrayList = _miTabla.ValUnico(ce, True)
        Dim sValor As String
        Dim sTipo As String = TipoOleDB2TipoDBF(campoHay.TipoOleDB)
        Dim cDel As String

        ' Character ("C") and date ("D") values are wrapped in single quotes and embedded quotes
        ' are doubled. Example: O'Neil becomes 'O''Neil'. Other types are inserted as they are.
        If sTipo = "C" Then
            cDel = "'"
        ElseIf sTipo = "D" Then
            cDel = "'"
        Else
            cDel = ""
        End If

        If tvColumn.Count > 0 Then
            For Each sValor In tvColumn
                ListBox2.Items.Add(cDel & Replace(sValor, "'", "''") & cDel)
            Next
        End If
    End Sub

    Private Sub ListBox2_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox2.MouseDoubleClick
        '----------------------------------------------------------------------------------------------------------------
        meteTexto(Trim(ListBox2.Text))
        bHayCambios = True

        DaButi()
    End Sub

End Class

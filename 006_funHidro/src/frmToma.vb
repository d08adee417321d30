' A dialog that creates or edits one point record: it loads the point's key (hoja, octante, toma),
' name, UTM X/Y, zone, elevation, province and municipality into text boxes and combos, and on
' Accept writes them back into that same point object. The constructor chosen decides whether
' queries run through a cloned connection or a database file, and every query branches on
' bConConex accordingly. Load must bind the province list before setting bMeMeto, because the
' combo handlers ignore events until then. DaButi is called after almost every change so the
' Accept button always reflects whether the key and name are complete, and closing the window
' counts as Cancel.
Imports System.Data.OleDb
Imports System.Globalization
Imports System.Resources
Imports System.Threading
Imports funGene
Imports funGene.funADO
Imports funGene.funDeclara
Imports funGene.funExtensiones
Imports funGene.funMates
Imports funGene.funMisce
Imports funGene.funValidaTeclas

Partial Public Class frmToma
    ''' <summary>
    ''' Used only when bConConex is True; it holds a clone of the passed connection, or a new one
    ''' when Nothing was passed.
    ''' </summary>
    Private miConexion As clsConexBD
    ''' <summary>
    ''' Database file that SacaTabla opens when bConConex is False.
    ''' </summary>
    Private oArchiBD As clsArchivo

    ''' <summary>
    ''' Set only by the constructor: True for the connection overload, False for the file overload.
    ''' </summary>
    Private bConConex As Boolean   ' si tiene conexion con BD
    ''' <summary>
    ''' The object Accept fills in and Punto returns; its fields are overwritten only after every
    ''' Accept check passes.
    ''' </summary>
    Private miPunto As clsPuntoDalronia
    ''' <summary>
    ''' True for a new point: it changes the title, and Accept then checks for a duplicate key
    ''' regardless of edits.
    ''' </summary>
    Private bSoyAlta As Boolean

    ''' <summary>
    ''' Both buttons set this before hiding, so FormClosing knows a result was already chosen.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private miCambioCoor As New clsCoordena(9)
    Friend oColorSelSi As System.Drawing.Color = System.Drawing.Color.FromArgb(221, 236, 254)
    Friend oColorSelNo As System.Drawing.Color = System.Drawing.SystemColors.Window
    'lista
    Dim tablaPro As DataTable
    Dim tablaMun As DataTable
    ''' <summary>
    ''' Stays False until Load has bound the province list, so selection events fired while data
    ''' sources are assigned do nothing.
    ''' </summary>
    Dim bMeMeto As Boolean
    ''' <summary>
    ''' Load replaces this with IdiomaDeLaLibreria before Establecer_Idioma reads it.
    ''' </summary>
    Dim sIdioma As String = "es-ES"

    ''' <summary>
    ''' Button and combo captions come from library constants, while the title and field captions
    ''' come from the form's resources, read after the UI culture is switched to sIdioma; any
    ''' failure, such as an unknown culture name, is passed to idiomaError.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            lblCombo_1.Text = APLI_HIDRO_PROVINCIA
            lblCombo_2.Text = APLI_HIDRO_MUNICIPIO
            Dim oRM As New ResourceManager(GetType(frmToma))
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sIdioma)

            If bSoyAlta Then
                Me.Text = oRM.GetString("titulo1")
            Else
                Me.Text = oRM.GetString("titulo2") & " " & miPunto.ToString
            End If

            lblRotulo_1.Text = oRM.GetString("rotulo1")
            lblRotulo_2.Text = oRM.GetString("rotulo2")
            GroupBox4.Text = oRM.GetString("rotulo3")

        Catch ex As Exception
            idiomaError(sIdioma)
        End Try
    End Sub

    ReadOnly Property Punto() As clsPuntoDalronia
        Get
            Punto = miPunto
        End Get
    End Property

    ''' <summary>
    ''' Connection overload: queries use the cloned connection, and esePunto is the object edited on
    ''' Accept.
    ''' </summary>
    Public Sub New(ByVal _conexionBD As funGene.clsConexBD, ByVal esePunto As clsPuntoDalronia, ByVal SoyAlta As Boolean)
        MyBase.New()
        'Llamada necesaria para el Diseñador.
        InitializeComponent()
        bConConex = True
        If _conexionBD Is Nothing Then
            miConexion = New clsConexBD()
        Else
            miConexion = _conexionBD.clonaClase
        End If

        miPunto = esePunto
        bSoyAlta = SoyAlta
    End Sub
    ''' <summary>
    ''' File overload: queries open oArchiBD's full path instead of a connection.
    ''' </summary>
    Public Sub New(ByVal archivoBaseDatos As funGene.clsArchivo, ByVal esePunto As clsPuntoDalronia, ByVal SoyAlta As Boolean)
        MyBase.New()
        'Llamada necesaria para el Diseñador.
        InitializeComponent()

        bConConex = False
        If archivoBaseDatos Is Nothing Then
            oArchiBD = New clsArchivo
        Else
            oArchiBD = archivoBaseDatos
        End If

        miPunto = esePunto
        bSoyAlta = SoyAlta
    End Sub

    ''' <summary>
    ''' Returns True only when the three trimmed key parts total nine characters and the name is
    ''' non-empty; e.g. 4+1+4 = 9 passes, 4+1+3 = 8 shows the key warning. It also enables or
    ''' disables Accept to match, and it shows a message box on each failing call.
    ''' </summary>
    Public Function DaButi() As Boolean
        ' comprueba que está la clave escrita correctamente
        DaButi = False

        If txtDatos_1.Text.Trim.Length + txtDatos_2.Text.Trim.Length + txtDatos_3.Text.Trim.Length <> 9 Then
            MsgBox(APLI_HIDRO_AVISO127 & ".", MsgBoxStyle.Exclamation, APLI_GENE_AVISO37)
        ElseIf txtDatos_10.Text.Trim.Length <= 0 Then
            MsgBox(APLI_GENE_AVISO53_1 & " " & lblRotulo_2.Text & " " & APLI_GENE_AVISO53_2, MsgBoxStyle.Exclamation, APLI_GENE_AVISO37)
        Else
            DaButi = True
        End If
        BAceptar_1.Enabled = DaButi
    End Function

    ''' <summary>
    ''' Runs the conversion with hemisphere "N" only when X, Y and zone are all filled; otherwise,
    ''' or if conversion throws, the label is cleared. Val reads leading digits, so "12a" becomes
    ''' 12.
    ''' </summary>
    Private Sub pasaUTMaGEO()
        Dim sCoorXEst As String = ""
        Dim error_al_convertir As Exception
        Try
            If txtDatos_11.Text <> "" And _
                txtDatos_12.Text <> "" And _
                txtDatos_13.Text <> "" Then

                sCoorXEst = funHidro.pasaUTMaGEO(CInt(Val(txtDatos_11.Text)), _
                                        CInt(Val(txtDatos_12.Text)), _
                                         CInt(Val(txtDatos_13.Text)), "N")
            End If

        Catch error_al_convertir
            sCoorXEst = ""
        End Try

        lblGeogra.Text = sCoorXEst
        DaButi()
    End Sub

#Region "Eventos de los Controles"
    ''' <summary>
    ''' getIndex gives 1 for Accept; any other index is treated as Cancel.
    ''' </summary>
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim oControl As Button = CType(sender, Button)
        Dim Index As Integer = getIndex(oControl.Name)

        Dim sHoja As String = txtDatos_1.Text.Trim
        Dim sOctante As String = txtDatos_2.Text.Trim
        Dim sToma As String = txtDatos_3.Text.Trim
        Dim Resultado As Boolean = True

        If Index = 1 Then
            Resultado = DaButi()    ' lo primero: asegurarse que sabemos qué pasa con los datos
            If Resultado Then
                ' preguntamos si existe si se mete derechamente o si es una modificación y lo ha cambiado
                If bSoyAlta OrElse (Not bSoyAlta And (sHoja <> miPunto.Hoja Or sOctante <> miPunto.Octante Or sToma <> miPunto.Punto)) Then
                    ' Single quotes are doubled so each value stays inside its SQL literal.
                    Dim result_sql As String = "SELECT * FROM [TOMA] WHERE [C_HOJA] = '" & sHoja.Replace("'", "''") & "' " & _
                                                " AND [C_OCT]  = '" & sOctante.Replace("'", "''") & "' " & _
                                                " AND [C_TOMA] = '" & sToma.Replace("'", "''") & "' " & _
                                                " AND [TIPO] = 'B';"
                    Dim registro As DataTable
                    If bConConex Then
                        registro = SacaTabla(miConexion.Conexion, result_sql)
                    Else
                        registro = SacaTabla(result_sql, oArchiBD.NombreCompleto, 0, "")
                    End If
                    ' A failed query (Nothing) is treated like a found duplicate, so Accept is
                    ' blocked either way.
                    If registro Is Nothing OrElse registro.Rows.Count > 0 Then
                        MsgBox(APLI_HIDRO_AVISO128 & ".", MsgBoxStyle.Exclamation, APLI_GENE_AVISO37)
                        Resultado = False   ' feo, pero con esto me aprovecho de que ya evalué si estaba bien escrita la clave
                    End If
                End If
            End If
            ' Jumps past Hide so the dialog stays open for correction.
            If Not Resultado Then GoTo salirAceptar

            ' lo tengo que poner jamientras tenga TomaAparato
            miPunto.Hoja = sHoja
            miPunto.Octante = sOctante
            miPunto.Punto = sToma

            miPunto.Nombre = txtDatos_10.Text
            miPunto.X_UTM = CInt(Val(txtDatos_11.Text))
            miPunto.Y_UTM = CInt(Val(txtDatos_12.Text))
            miPunto.Huso = CByte(Val(txtDatos_13.Text))
            miPunto.Cota = ToNumber(txtDatos_14.Text)

            ' These are the C_PROV and C_TM value members bound to the combos.
            miPunto.Provincia = CStr(Me.ComboBox_1.SelectedValue)
            miPunto.Municipio = CStr(Me.ComboBox_2.SelectedValue)

            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        ' Both paths hide rather than close; the caller reads DialogResult and Punto.
        Me.Hide()
salirAceptar:
    End Sub

    ''' <summary>
    ''' Rebinds the municipality combo to the selected province, showing code and description joined
    ''' by a space, then refreshes Accept.
    ''' </summary>
    Private Sub ComboBox_1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_1.SelectedIndexChanged
        If Not bMeMeto Then Exit Sub
        If Me.ComboBox_1.SelectedIndex < 0 Then Exit Sub
        Dim sSql As String
        sSql = "SELECT [C_TM],[C_TM] + ' ' + [DESCRI] AS DESCRI2 FROM TM "
        sSql = sSql & "WHERE [C_PROV] = '" & CStr(Me.ComboBox_1.SelectedValue).Replace("'", "''") & "' "
        sSql = sSql & "ORDER BY [C_TM];"
        If bConConex Then
            tablaMun = SacaTabla(miConexion.Conexion, sSql)
        Else
            tablaMun = SacaTabla(sSql, oArchiBD.NombreCompleto, 0, "")
        End If
        If tablaMun IsNot Nothing Then
            Me.ComboBox_2.DataSource = tablaMun
            Me.ComboBox_2.DisplayMember = "DESCRI2"
            Me.ComboBox_2.ValueMember = "C_TM"
        End If

        DaButi()
    End Sub
    Private Sub ComboBox_2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_2.SelectedIndexChanged
        If Not bMeMeto Then Exit Sub
        DaButi()
    End Sub

    Private Sub frmToma_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing from the window frame runs the Cancel path; the flag stops this when a button
        ' already chose the result.
        If Not bCerrarForm Then BAceptar_Click(BAceptar_0, New System.EventArgs())
    End Sub
    Private Sub frmToma_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()

        ' Centres the form on the primary screen, changing only its location.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, _
                     (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)

        ' These limits, 4+1+4, match the nine characters DaButi requires.
        txtDatos_1.MaxLength = 4
        txtDatos_2.MaxLength = 1
        txtDatos_3.MaxLength = 4

        txtDatos_1.Text = miPunto.Hoja
        txtDatos_2.Text = miPunto.Octante
        txtDatos_3.Text = miPunto.Punto

        txtDatos_10.Text = miPunto.Nombre
        txtDatos_11.Text = miPunto.X_UTM.ToString
        txtDatos_12.Text = miPunto.Y_UTM.ToString
        txtDatos_13.Text = miPunto.Huso.ToString

        txtDatos_14.Text = miPunto.Cota.ToString
        ' Fills the geographic label from the loaded coordinates before the combos are bound.
        pasaUTMaGEO()

        ' añadir a la caja de lista las opciones disponibles DE PROVINCIAS

        miPunto.Provincia = miPunto.Provincia
        miPunto.Municipio = miPunto.Municipio

        Dim ssql As String

        ssql = "SELECT [C_PROV],[DESCRI] FROM PROV ORDER BY [C_PROV];"
        If bConConex Then
            tablaPro = SacaTabla(miConexion.Conexion, ssql)
        Else
            tablaPro = SacaTabla(ssql, oArchiBD.NombreCompleto, 0, "")

        End If
        If tablaPro IsNot Nothing Then
            Me.ComboBox_1.DataSource = tablaPro
            Me.ComboBox_1.DisplayMember = "DESCRI"
            Me.ComboBox_1.ValueMember = "C_PROV"
        End If
        ' Enabled only now, so the province selection below runs the municipality query.
        bMeMeto = True
        If Me.ComboBox_1.Items.Count > 0 Then
            ' Clearing first makes assigning the stored province a real change, so its handler
            ' loads the municipalities.
            Me.ComboBox_1.SelectedIndex = -1
            Me.ComboBox_1.SelectedValue = CStr(miPunto.Provincia)
            ' The municipality is set only when the province was found, since its list depends on
            ' the province.
            If Me.ComboBox_2.Items.Count > 0 And Me.ComboBox_1.SelectedIndex >= 0 Then
                Me.ComboBox_2.SelectedValue = CStr(miPunto.Municipio)
            End If

        End If
        DaButi()
    End Sub

    Private Sub txtDatos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_3.GotFocus, txtDatos_2.GotFocus, txtDatos_1.GotFocus, txtDatos_10.GotFocus, txtDatos_11.GotFocus, txtDatos_12.GotFocus, txtDatos_13.GotFocus
        Dim ctl As TextBox = CType(sender, TextBox)
        ctl.BackColor = oColorSelSi
    End Sub
    ''' <summary>
    ''' Keys below 32 (Backspace, Enter and other control keys) skip filtering; the name box (10)
    ''' accepts any key, and Enter moves focus to the next control.
    ''' </summary>
    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_13.KeyPress, txtDatos_12.KeyPress, txtDatos_11.KeyPress, txtDatos_10.KeyPress, txtDatos_3.KeyPress, txtDatos_2.KeyPress, txtDatos_1.KeyPress, txtDatos_14.KeyPress
        ' solo deja poner numeros para los campos de , cota y longitud cuando son coordenadas geograficas, negativa en longitud
        Dim KeyAscii As Integer

        Dim ctl As TextBox = CType(sender, TextBox)
        Dim Index As Integer = getIndex(ctl.Name)

        KeyAscii = AscW(e.KeyChar)
        If KeyAscii >= 32 Then
            Select Case Index
                Case 1, 2, 3    ' hoja, octante, toma
                    e = limitaTeclasSolo(sender, e, RestriccionTeclas.Solo_numeros, "")
                Case 11, 12, 13 ' X del punto, y coordenada y  zona
                    e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
                Case 14         ' Cota
                    e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal_menos, "")
            End Select
        End If

        If KeyAscii = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' Normalises the field on leaving; the name box only loses its highlight and re-runs DaButi.
    ''' </summary>
    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_3.LostFocus, txtDatos_2.LostFocus, txtDatos_1.LostFocus, txtDatos_10.LostFocus, txtDatos_11.LostFocus, txtDatos_12.LostFocus, txtDatos_13.LostFocus, txtDatos_14.LostFocus
        ' convertimos las X e Y de la toma a geograficas para que cuando las cambien y salgan de alli se actualicen las geograficas
        Dim ctl As TextBox = CType(sender, TextBox)
        Dim Index As Integer = getIndex(ctl.Name)

        Dim Valor As String = ctl.Text
        If Index = 10 Then GoTo salirL
        Dim Valor2 As Integer = ToNumber(ctl.Text)
        Dim Valor3 As Single = ToNumber(ctl.Text)
        Select Case Index
            Case 1  ' hoja
                ' Clamped to 0–9999 and left-padded to four digits; e.g. "37" gives "000037",
                ' whose last four characters are "0037", and "12345" becomes "9999".
                Valor2 = fMax(0, fMin(Valor2, 9999))
                Valor = "0000" & Valor2.ToString
                Valor = Valor.Substring(Valor.Length - 4, 4)
            Case 2  ' octante
                ' The octant is a single digit, 0–9.
                Valor2 = fMax(0, fMin(Valor2, 9))
                Valor = "0" & Valor2.ToString
                Valor = Valor.Substring(Valor.Length - 1, 1)
            Case 3  ' toma
                Valor2 = fMax(0, fMin(Valor2, 9999))
                Valor = "0000" & Valor2.ToString
                Valor = Valor.Substring(Valor.Length - 4, 4)

            Case 11, 12, 13 ' x del punto, y punto y zona
                ' Zero is left as is, so an empty coordinate is not pushed up to the minimum; e.g.
                ' X 5000 becomes 100000, and zone 75 becomes 60.
                If Valor2 <> 0 Then
                    Select Case Index
                        Case 11 ' x pto
                            Valor2 = fMax(100000, fMin(Valor2, 999999))
                        Case 12 ' y pto
                            Valor2 = fMax(1000000, fMin(Valor2, 9999999))
                        Case 13
                            Valor2 = fMax(1, fMin(Valor2, 60))
                    End Select
                End If
                Valor = Valor2.ToString
            Case 14  ' Cota
                ' The elevation is kept as a Single and clamped between -2000 and 10000.
                Valor3 = fMax(-2000.0F, fMin(Valor3, 10000.0F))
                Valor = Valor3.ToString
        End Select
        ctl.Text = Valor
        ' Afecta el convertir las X e Y en coordenadas geograficas
        If InterCerrado(11, Index, 13) Then
            pasaUTMaGEO()
        End If
salirL:
        ctl.BackColor = oColorSelNo
        ' Every path, including the name box, re-evaluates whether Accept is enabled.
        DaButi()
    End Sub
#End Region
End Class

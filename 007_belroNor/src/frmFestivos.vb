' Lets the user edit the list of holiday dates held by a clsTarifas object. The dates are shown as
' checked entries in chkList_1. The user can pick the year, check or uncheck every entry, add a
' date through frmSelFecha, or remove the checked entries. Accepting rebuilds aFestivos from the
' checked entries and calls cambiaFestivos. The bMeMeto flag stays False until loading ends, so
' setup does not count as an edit. After that, every handler sets bHayCambios, and DaButi enables
' the accept button and decides whether accepting does anything.
Imports System.Globalization
Imports System.Threading
Imports System.ComponentModel
Imports braraZo
Imports funGene
Imports funTrasero

Public Class frmFestivos
    Private misTarifas As clsTarifas
    Private bMeMeto As Boolean

    Private bCerrarForm As Boolean = False
    Private bHayCambios As Boolean

    Private elToolTip As ToolTip
    Private sIdioma As String = "es-ES"

    ''' <summary>
    ''' Sets the button captions from shared constants. It then switches the thread's UI culture to
    ''' sIdioma before reading the form's resources, so GetString returns text in that language. The
    ''' culture change applies to the whole thread and stays after the form closes. Any failure is
    ''' passed to idiomaError.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            Me.BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            Me.BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR
            Me.elToolTip.SetToolTip(Me.BAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            Me.elToolTip.SetToolTip(Me.BAceptar_0, APLI_GENE_ITEM_CANCELAR)

            Dim filResource As Resources.ResourceManager = New Resources.ResourceManager(GetType(frmFestivos))

            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(Me.sIdioma)

            Me.Text = filResource.GetString("titulo")

            Me.lblRotu_1.Text = APLI_TRASERO_UNIS_AGNO
            Me.chkDatos_1.Text = filResource.GetString("chk_1")

            Me.cmdAccion_2.Text = funGene.APLI_GENE_ITEM_SELEC_TODO
            Me.cmdAccion_3.Text = APLI_GENE_ITEM_SELEC_NADA
            Me.cmdAccion_4.Text = funGene.APLI_GENE_ITEM_ANADIR
            Me.cmdAccion_5.Text = funGene.APLI_GENE_ITEM_BORRAR
            Me.elToolTip.SetToolTip(Me.cmdAccion_2, filResource.GetString("tool_2"))
            Me.elToolTip.SetToolTip(Me.cmdAccion_3, filResource.GetString("tool_3"))
            Me.elToolTip.SetToolTip(Me.cmdAccion_4, filResource.GetString("tool_4"))
            Me.elToolTip.SetToolTip(Me.cmdAccion_5, filResource.GetString("tool_5"))

        Catch ex As Exception
            idiomaError(Me.sIdioma)
        End Try
    End Sub

    ''' <summary>
    ''' Callers read the edited data from this property after the dialog ends.
    ''' </summary>
    ReadOnly Property Tarifas() As clsTarifas
        Get
            Return Me.misTarifas
        End Get
    End Property

    Public Sub New(ByVal lasTarifas As clsTarifas)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Keeps the result of clonaClase rather than the object passed in, so edits apply only to
        ' this copy.
        Me.misTarifas = lasTarifas.clonaClase()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub
    ''' <summary>
    ''' Rebuilds the list from aFestivos, with every entry checked. indice follows the position of
    ''' the item just added, so SetItemChecked targets it.
    ''' </summary>
    Private Sub actualizaLista()
        Dim losTarifasP As Date

        Dim indice As Integer = 0
        Me.chkList_1.Items.Clear()

        For Each losTarifasP In Me.misTarifas.aFestivos
            Me.chkList_1.Items.Add(New vTipoDuploObjeto(losTarifasP, Format(losTarifasP, "dd/MM/yyyy")))
            Me.chkList_1.SetItemChecked(indice, True)
            indice += 1

        Next

    End Sub

    ''' <summary>
    ''' Enables accept only while there are unsaved changes. The accept path uses the return value
    ''' to do nothing when there are none.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim elmnto As Boolean

        elmnto = Me.bHayCambios
        Me.BAceptar_1.Enabled = elmnto

        Return elmnto
    End Function

    Private Sub iniFormu()

        ' Minimum and Maximum must be set before Value. A stored year outside 2010 to the current
        ' year would make the Value assignment throw.
        Me.NumericUpDown_1.Minimum = 2010
        Me.NumericUpDown_1.Maximum = Now.Year
        Me.NumericUpDown_1.Value = Me.misTarifas.Año

        Me.chkDatos_1.Checked = True

        Actualizalista()


        ' Cleared last, because the setup above must not count as a user change.
        Me.bHayCambios = False
    End Sub

    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
            BAceptar_1.Click, BAceptar_0.Click
        Dim l As Integer
        Dim smallBusTr As vTipoDuploObjeto
        Dim loGasto As Object
        Dim btn As Button = CType(sender, Button)
        Dim eBut As Integer = getIndex(btn.Name)
        Dim AA As Boolean = True


        ' The index that getIndex takes from the button name chooses the path: 1 accepts, any
        ' other value cancels.
        If eBut = 1 Then
            AA = Me.DaButi()

            If Not AA Then
                Exit Sub
            End If
            ' Only the checked entries survive. An unchecked date is dropped from aFestivos even
            ' though it was never removed from the list.
            Me.misTarifas.aFestivos.Clear()
            For l = 0 To Me.chkList_1.Items.Count - 1
                If Me.chkList_1.GetItemChecked(l) Then

                    loGasto = Me.chkList_1.Items.Item(l)
                    smallBusTr = CType(loGasto, vTipoDuploObjeto)
                    Me.misTarifas.aFestivos.Add(CType(smallBusTr.oDato, Date))

                End If
            Next

            cambiaFestivos(Me.misTarifas)

            ' Set before DialogResult, so FormClosing does not run the cancel path a second time.
            Me.bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else

            Dim dlgResult As DialogResult

            ' With pending changes, the user is asked whether to save. Yes reruns this handler as
            ' the accept button and returns at once, so the cancel result below is not set.
            If Me.bHayCambios Then
                dlgResult = MessageBox.Show(APLI_GENE_AVISO93 & "." & vbCrLf & _
                                            APLI_GENE_AVISO98, _
                                            APLI_GENE_ITEM_CONFIRMAR, _
                                            MessageBoxButtons.YesNo, _
                                            MessageBoxIcon.Information, _
                                            MessageBoxDefaultButton.Button1)

                If (dlgResult = System.Windows.Forms.DialogResult.Yes) Then
                    Me.BAceptar_Click(Me.BAceptar_1, e)
                    Exit Sub

                ElseIf (dlgResult = Windows.Forms.DialogResult.No) Then

                End If
            End If
            ' Set before DialogResult for the same reason as on the accept path.
            Me.bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Hide()

    End Sub

    Private Sub chkDatos_1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDatos_1.CheckedChanged
        If Me.bMeMeto Then
            cambiaFestivos(Me.misTarifas)
            Me.bHayCambios = True
            Call DaButi()
        End If
    End Sub

    ''' <summary>
    ''' Any change of the selected entry counts as an edit, even if no check mark changes.
    ''' </summary>
    Private Sub chkList_1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkList_1.SelectedIndexChanged
        If Me.bMeMeto Then
            Me.bHayCambios = True
            Call DaButi()
        End If

    End Sub
    ''' <summary>
    ''' Every path, including a cancelled date picker or a refused deletion, ends by marking the
    ''' form as changed.
    ''' </summary>
    Private Sub cmdAccion_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        cmdAccion_2.Click, _
        cmdAccion_3.Click, _
        cmdAccion_4.Click, _
        cmdAccion_5.Click

        Dim loGasto As Object, smallBusTr As vTipoDuploObjeto

        Dim l As Integer
        Dim btn As Button = CType(sender, Button)
        Dim eBut As Integer = getIndex(btn.Name)
        Dim resultadoBut As DialogResult

        Select Case eBut
            Case 2, 3
                For l = 0 To Me.chkList_1.Items.Count - 1
                    ' Index 2 checks every entry and index 3 clears every check mark.
                    Me.chkList_1.SetItemChecked(l, eBut = 2)
                Next


            Case 4
                Dim frmSel As New frmSelFecha(Me.misTarifas.Año)
                Dim laFechaSel As Date
                Dim lasFechas As List(Of Date)
                Dim MifechaSel As Date

                If frmSel.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    laFechaSel = frmSel.Fecha
                    lasFechas = New List(Of Date)()

                    For l = 0 To Me.chkList_1.Items.Count - 1

                        loGasto = Me.chkList_1.Items.Item(l)
                        smallBusTr = CType(loGasto, vTipoDuploObjeto)
                        MifechaSel = CType(smallBusTr.oDato, Date)

                        ' Dates are compared by day, month and year only, so a time part cannot
                        ' hide a duplicate. On a match, the picker is closed here because Exit
                        ' Select skips the close further down.
                        If laFechaSel.Year = MifechaSel.Year And _
                            laFechaSel.Month = MifechaSel.Month And _
                            laFechaSel.Day = MifechaSel.Day Then

                            MessageBox.Show(APLI_IXSAVEL_AVISO7, _
                                                APLI_GENE_AVISO90, _
                                                MessageBoxButtons.OK, _
                                                MessageBoxIcon.Information)
                            frmSel.Close()
                            frmSel.Dispose()
                            Exit Select
                        End If


                        lasFechas.Add(MifechaSel)
                    Next

                    ' The list is rebuilt sorted and fully checked, so earlier unchecked entries
                    ' become checked again. For example, 06/01 and 25/12 (unchecked) plus 15/08
                    ' become 06/01, 15/08, 25/12, all checked.
                    lasFechas.Add(laFechaSel)
                    lasFechas.Sort()

                    Me.chkList_1.Items.Clear()

                    l = 0
                    For Each MifechaSel In lasFechas
                        Me.chkList_1.Items.Add(New vTipoDuploObjeto(MifechaSel, Format(MifechaSel, "dd/MM/yyyy")))
                        Me.chkList_1.SetItemChecked(l, True)
                        l += 1

                    Next

                End If
                frmSel.Close()
                frmSel.Dispose()

            Case 5
                resultadoBut = MessageBox.Show(APLI_IXSAVEL_AVISO8 & "." & vbCrLf & _
                                            APLI_GENE_AVISO82, _
                                            APLI_GENE_ITEM_CONFIRMAR, _
                                            MessageBoxButtons.YesNo, _
                                            MessageBoxIcon.Information, _
                                            MessageBoxDefaultButton.Button1)
                If (resultadoBut = System.Windows.Forms.DialogResult.Yes) Then
                    ' Entries are removed from the end backwards, so removing one does not shift
                    ' the indices still to be visited.
                    For l = Me.chkList_1.Items.Count - 1 To 0 Step -1
                        If Me.chkList_1.GetItemChecked(l) Then
                            Me.chkList_1.Items.RemoveAt(l)
                        End If
                    Next

                End If
        End Select

        Me.bHayCambios = True
        Call DaButi()

    End Sub
    ''' <summary>
    ''' Closing the window any other way runs the cancel path, including the save prompt.
    ''' </summary>
    Private Sub frmFestivos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not Me.bCerrarForm Then
            Call BAceptar_Click(Me.BAceptar_0, New System.EventArgs)
        End If
    End Sub

    Private Sub frmFestivos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The tooltip must exist before Establecer_Idioma, which uses it.
        Me.elToolTip = New Windows.Forms.ToolTip()

        Me.sIdioma = IdiomaDeLaLibreria

        Call Establecer_Idioma()

        ' Only the position is changed. For a 1920-pixel-wide screen and a 400-pixel-wide form, X
        ' is (1920 - 400) \ 2 = 760.
        Call Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)

        Me.chkDatos_1.Visible = False

        ' bMeMeto is still False here, so the ValueChanged and CheckedChanged events raised by
        ' iniFormu are ignored.
        Call iniFormu()

        Me.bMeMeto = True

        Call Me.DaButi()

    End Sub


    Private Sub NumericUpDown_1_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NumericUpDown_1.ValueChanged
        If Me.bMeMeto Then
            ' Only an actual change of year counts as an edit. The list is then reloaded from
            ' aFestivos after cambiaFestivos has run for the new year.
            If Me.misTarifas.Año <> CType(Me.NumericUpDown_1.Value, Integer) Then
                Me.misTarifas.Año = CType(Me.NumericUpDown_1.Value, Integer)
                cambiaFestivos(Me.misTarifas)
                actualizaLista()
                Me.bHayCambios = True

                Call DaButi()
            End If
        End If
    End Sub

End Class

' Lets the user edit the holiday dates of the clsTarifas object that clonaClase returns for the
' tariffs passed in, for that object's year. When the user accepts, the checked dates are written
' back to it, together with an array that flags each day that is a holiday. The checked list box
' holds the working state: the action buttons add, remove, check or uncheck its entries. The
' refresh action rebuilds the weekend list and the calendar's bolded dates, and the paint handler
' outlines weekends and checked dates. bHayCambios controls the Accept button through DaButi, and
' bCerrarForm stops FormClosing from running the cancel path again once a button has already set
' the result.
Imports funGene.funDeclara
Imports System.Windows.Forms
Public Class __frmCalendario
    ''' <summary>
    ''' The object returned by clonaClase on the constructor argument; every edit and the Accept
    ''' result go here, and Tarifas exposes it.
    ''' </summary>
    Private misTarifas As clsTarifas
    ''' <summary>
    ''' Holds every Saturday and Sunday of misTarifas.Año and is rebuilt by the refresh action; it
    ''' stays Nothing until the first refresh, which the paint handler checks for.
    ''' </summary>
    Private aFinSemana As List(Of Date)
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set just before a button assigns DialogResult, so the FormClosing that follows does not go
    ''' back into the cancel path.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' True after any action button runs; it decides whether Accept is enabled and whether Cancel
    ''' asks to save.
    ''' </summary>
    Private bHayCambios As Boolean
    Private elToolTip As ToolTip
    Private sIdioma As String = "es-ES"
    ''' <summary>
    ''' Captions use &amp; so the buttons get keyboard accelerators; any exception here, such as an
    ''' unknown culture name, is passed to idiomaError. The action-button tooltips are fixed text
    ''' and do not follow sIdioma.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Try
            Me.BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            Me.BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            Me.elToolTip.SetToolTip(Me.BAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            Me.elToolTip.SetToolTip(Me.BAceptar_0, APLI_GENE_ITEM_CANCELAR)

            Dim res_man As Resources.ResourceManager        'declare Resource manager to access to the Strings.ressx
            res_man = New Resources.ResourceManager(GetType(__frmCalendario)) 'Sale del namespace para establecer el nombre 
            '                                                                #d el formulario correctamente
            'En cada caso se establece el Culture y se le pide el recurso a res_man
            System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(sIdioma)
            ' GetString resolves against the UI culture set just above, so the title follows
            ' sIdioma.
            Me.Text = res_man.GetString("titulo")

            elToolTip.SetToolTip(Me.cmdAccion_1, "Refrescar calendario")
            elToolTip.SetToolTip(Me.cmdAccion_2, "Marcar todas")
            elToolTip.SetToolTip(Me.cmdAccion_3, "Desmarcar todas")
            elToolTip.SetToolTip(Me.cmdAccion_4, "Añadir fecha")
            elToolTip.SetToolTip(Me.cmdAccion_5, "Eliminar fecha(s) seleccionada(s)")
        Catch ex As Exception
            idiomaError(sIdioma)
        End Try

    End Sub
#Region "Propiedades"
    ''' <summary>
    ''' The holiday fields of this object reflect the form only after Accept has run.
    ''' </summary>
    Public ReadOnly Property Tarifas() As clsTarifas
        Get
            Return Me.misTarifas
        End Get
    End Property
#End Region
#Region "Constructor"
    Public Sub New(ByVal lasTarifas As clsTarifas)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        Me.misTarifas = lasTarifas.clonaClase

    End Sub
#End Region
#Region "Funciones"
    ''' <summary>
    ''' Copies bHayCambios into the Accept button's Enabled state and returns it; BAceptar_Click
    ''' uses the return value to ignore Accept when nothing has changed.
    ''' </summary>
    Public Function DaButi() As Boolean
        Dim bOK As Boolean = Me.bHayCambios
        Me.BAceptar_1.Enabled = bOK
        Return bOK
    End Function
#End Region
#Region "SUBS"
    Private Sub iniFormu()

        'Iniciar el calendario
        'añado los festivos al checklistbox
        Dim cont As Integer = 0
        Me.chkList_1.Items.Clear()
        ' Each stored holiday becomes a checked entry that keeps the date as its value and
        ' dd/MM/yyyy as its text; cont is the index of the entry just added.
        For Each afe As Date In Me.misTarifas.aFestivos
            Me.chkList_1.Items.Add(New vTipoDuploObjeto(afe, Format(afe, "dd/MM/yyyy")))
            Me.chkList_1.SetItemChecked(cont, True)
            cont += 1
        Next
        Me.ctlCalendario_1.CalendarDimensions = New Size(4, 3)
        Me.ctlCalendario_1.ShowToday = False
        Me.ctlCalendario_1.ShowTodayCircle = False
        Me.ctlCalendario_1.ShowWeekNumbers = True
        Dim Año As Integer = Me.misTarifas.Año
        ' Limits the calendar to the tariff year.
        Me.ctlCalendario_1.MinDate = New Date(Año, 1, 1)
        Me.ctlCalendario_1.MaxDate = New Date(Año, 12, 31)
        Me.ctlCalendario_1.TodayDate = New Date(Año, 1, 1)
        Me.ctlCalendario_1.iniciaControl(Año)
        ' Runs the refresh action once to build aFinSemana and the bolded dates. That handler sets
        ' bHayCambios to True, so the flag is reset afterwards, and the disabled calendar only
        ' displays.
        Me.cmdAccion_1_Click(Me.cmdAccion_1, New System.EventArgs)
        Me.ctlCalendario_1.Enabled = False
        Me.bHayCambios = False
    End Sub
#End Region
#Region "Controles"
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click

        Dim oBon As Button = CType(sender, Button)
        ' Accion 1 takes the Accept path; any other index takes the Cancel path.
        Dim Accion As Integer = CInt(funGene.funMisce.getIndex(oBon.Name))
        Dim bOK As Boolean = True
        If Accion = 1 Then
            bOK = DaButi()
            If bOK = False Then
                Exit Sub
            End If
            ' Rebuilt from checked entries only, so unchecked entries are dropped from the saved
            ' holidays.
            Me.misTarifas.aFestivos.Clear()
            Dim iCont As Integer
            For iCont = 0 To Me.chkList_1.Items.Count - 1
                If Me.chkList_1.GetItemChecked(iCont) Then
                    Dim eTDO As vTipoDuploObjeto = CType(Me.chkList_1.Items(iCont), vTipoDuploObjeto)
                    Me.misTarifas.aFestivos.Add(CDate(eTDO.oDato))
                End If
            Next
            'El semáforo de festivos
            Me.misTarifas.DiasFestivos = New Boolean(If(Date.IsLeapYear(Me.misTarifas.Año) = True, 366, 365)) {}
            'FinSemana
            Dim df As Date
            ' DiasFestivos has finA+1 slots and is indexed by DayOfYear, which starts at 1, so
            ' slot 0 stays False. In a leap year there are 367 slots and the last day sets slot
            ' 366. Both Saturdays and Sundays are flagged here.
            For Each df In aFinSemana
                iCont = df.DayOfYear
                Me.misTarifas.DiasFestivos(iCont) = True
            Next
            'Fiestas del calendario
            Dim df2 As Date
            ' aFestivos holds the dates checked at this moment; every Sunday is already marked
            ' from aFinSemana.
            For Each df2 In Me.misTarifas.aFestivos
                iCont = df2.DayOfYear
                Me.misTarifas.DiasFestivos(iCont) = True
            Next
            ' Set before DialogResult so FormClosing does not run the cancel path a second time.
            Me.bCerrarForm = True
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Dim resp As System.Windows.Forms.DialogResult
            ' Yes re-enters this handler as Accept, which sets OK and hides the form, so this call
            ' returns at once; No falls through to Cancel.
            If Me.bHayCambios = True Then
                resp = MessageBox.Show(APLI_GENE_AVISO93 & "." & vbCrLf & APLI_GENE_AVISO98, APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                If resp = System.Windows.Forms.DialogResult.Yes Then
                    Me.BAceptar_Click(Me.BAceptar_1, e)
                    Exit Sub
                ElseIf resp = System.Windows.Forms.DialogResult.No Then
                    'me lo pienso
                End If
            End If
            Me.bCerrarForm = True
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If

        Me.Hide()
    End Sub
    Private Sub cmdAccion_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAccion_1.Click, cmdAccion_2.Click, _
                                                                                                        cmdAccion_3.Click, cmdAccion_4.Click, _
                                                                                                        cmdAccion_5.Click
        Dim oBon As Button = CType(sender, Button)
        Dim Accion As Integer = CInt(funGene.funMisce.getIndex(oBon.Name))
        Dim fIni As New Date(Me.misTarifas.Año, 1, 1)
        Dim finA As Integer = If(Date.IsLeapYear(Me.misTarifas.Año) = True, 366, 365)

        Select Case Accion
            Case 1
                'Cargo un array con las fechas
                Dim aFe() As Date = New Date(finA) {}
                ' aFe has finA+1 slots for the checked dates plus each Sunday, and cont2 counts
                ' the slots filled. For a 365-day year with 3 checked dates and 52 Sundays, cont2
                ' ends at 55 and the ReDim trims aFe to indices 0 to 54, so no empty dates are
                ' bolded.
                Dim cont2 As Integer = 0
                Dim contDia As Integer
                For contDia = 0 To Me.chkList_1.Items.Count - 1
                    If Me.chkList_1.GetItemChecked(contDia) Then
                        Dim eTDO As vTipoDuploObjeto = CType(Me.chkList_1.Items(contDia), vTipoDuploObjeto)
                        aFe(cont2) = CDate(eTDO.oDato)
                        cont2 += 1
                    End If
                Next

                Me.aFinSemana = New List(Of Date)
                'Añado los fin de semana
                Dim fFin As Date
                For contDia = 1 To finA
                    fFin = fIni.AddDays(contDia - 1)
                    '-----------------------------------------------------------01052014 primero, sólo los domingos
                    If fFin.DayOfWeek = DayOfWeek.Saturday Or fFin.DayOfWeek = DayOfWeek.Sunday Then
                        Me.aFinSemana.Add(fFin)
                        If fFin.DayOfWeek = DayOfWeek.Sunday Then
                            aFe(cont2) = fFin
                            cont2 += 1
                        End If
                    End If
                    '-----------------------------------------------------------01052014 primero, sólo los domingos
                Next

                ReDim Preserve aFe(cont2 - 1)

                Me.ctlCalendario_1.BoldedDates = aFe
                Me.ctlCalendario_1.Invalidate()
            Case 2, 3
                'muevo el check a toda la colección
                Dim contDia As Integer
                For contDia = 0 To Me.chkList_1.Items.Count - 1
                    ' Accion 2 checks every entry and 3 unchecks every entry.
                    Me.chkList_1.SetItemChecked(contDia, Accion = 2)
                Next
            Case 4
                Dim frmSF As New frmSelFecha(Me.misTarifas.Año)
                If frmSF.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    Dim feNuev As Date = frmSF.Fecha
                    'solo si no existe la introduzco en el checklist
                    Dim aFestivos As New List(Of Date)
                    Dim cont As Integer
                    For cont = 0 To Me.chkList_1.Items.Count - 1
                        Dim eTDO As vTipoDuploObjeto = CType(Me.chkList_1.Items(cont), vTipoDuploObjeto)

                        Dim feAct As Date = CDate(eTDO.oDato)
                        ' Compares only year, month and day, so a time part does not hide a
                        ' duplicate.
                        If feNuev.Year = feAct.Year And feNuev.Month = feAct.Month And feNuev.Day = feAct.Day Then
                            MessageBox.Show(APLI_IXSAVEL_AVISO7, APLI_GENE_AVISO90, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            frmSF.Close()
                            frmSF.Dispose()
                            ' Exit Select skips the Close and Dispose below because the dialog was
                            ' already released here; the handler still marks a change.
                            Exit Select
                        Else
                            aFestivos.Add(feAct)
                        End If
                    Next
                    aFestivos.Add(feNuev)
                    aFestivos.Sort()
                    ' The list is rebuilt in date order with every entry checked, including
                    ' entries the user had unchecked before.
                    Me.chkList_1.Items.Clear()
                    cont = 0
                    For Each fe As Date In aFestivos
                        Me.chkList_1.Items.Add(New vTipoDuploObjeto(fe, Format(fe, "dd/MM/yyyy")))
                        Me.chkList_1.SetItemChecked(cont, True)
                        cont += 1
                    Next
                End If
                frmSF.Close()
                frmSF.Dispose()
            Case 5
                'borrado
                Dim resp As System.Windows.Forms.DialogResult
                resp = MessageBox.Show(APLI_IXSAVEL_AVISO8 & "." & vbCrLf & APLI_GENE_AVISO82, APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                If resp = System.Windows.Forms.DialogResult.Yes Then
                    ' Walks backwards so RemoveAt does not shift indices not yet visited.
                    For cont As Integer = chkList_1.Items.Count - 1 To 0 Step -1
                        If chkList_1.GetItemChecked(cont) = True Then
                            chkList_1.Items.RemoveAt(cont)
                        End If
                    Next
                End If
        End Select
        ' Every action counts as a change, even a declined delete or a cancelled add.
        bHayCambios = True
        Dim bOK1 As Boolean = DaButi()
    End Sub
#End Region
#Region "Calendario"
    ''' <summary>
    ''' Outlines each weekend day in red, then each checked date in maroon, at the rectangle
    ''' posicionFecha returns for it.
    ''' </summary>
    Private Sub ctlCalendario_1_pintaMe(e As System.Windows.Forms.PaintEventArgs) Handles ctlCalendario_1.pintaMe
        With e.Graphics
            If Not aFinSemana Is Nothing Then
                If Me.aFinSemana.Count > 0 Then
                    Dim fecha As Date
                    For Each fecha In Me.aFinSemana
                        .DrawRectangle(Pens.Red, ctlCalendario_1.posicionFecha(fecha))
                    Next
                End If
            End If
            Dim cont As Integer
            Dim eTDO As vTipoDuploObjeto
            For cont = 0 To Me.chkList_1.Items.Count - 1
                If Me.chkList_1.GetItemChecked(cont) = True Then
                    eTDO = CType(Me.chkList_1.Items(cont), vTipoDuploObjeto)
                    .DrawRectangle(Pens.Maroon, ctlCalendario_1.posicionFecha(CDate(eTDO.oDato)))
                End If
            Next
        End With
    End Sub
#End Region
    Private Sub __frmCalendario_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' A close not started by the buttons, such as the title-bar close, goes through the Cancel
        ' path, so unsaved changes are still offered for saving.
        If bCerrarForm = False Then
            BAceptar_Click(Me.BAceptar_0, New System.EventArgs)
        End If
    End Sub
    Private Sub __frmCalendario_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Created first because Establecer_Idioma assigns tooltips through it.
        Me.elToolTip = New System.Windows.Forms.ToolTip()
        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
        Establecer_Idioma()
        ' Centres the form on the primary screen; the zero width and height are ignored because
        ' only X and Y are specified.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, _
             (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, _
             BoundsSpecified.X Or BoundsSpecified.Y)
        iniFormu()
        Me.bMeMeto = True
        ' bHayCambios was reset by iniFormu, so this leaves Accept disabled until the first
        ' action.
        Dim bOK As Boolean = DaButi()
    End Sub
End Class

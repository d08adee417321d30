' A wizard dialog for running a GIS operation on the layers of the view passed to the constructor,
' then adding the result to that view. Option buttons set nOpcion, Siguiente and Anterior move
' nPagina, and visualizaControles combines the two as 100 * nOpcion + nPagina to choose which
' group box and controls are shown. On "Terminar" the clip or polygon-to-line function reads the
' combos and checkboxes and writes its result layer to oArchivo, the file picked through
' cmdBuscar_0. The Closing handler blocks every close unless bCerrarForm is already True, so each
' exit path sets it before closing.
Option Strict Off
Option Explicit On

Public Class frmOperSIG

    ''' <summary>
    ''' Read by frmOperSIG_Closing; only the cancel path and a completed finish set it, so any other
    ''' close attempt is cancelled.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    ''' <summary>
    ''' Operation chosen, taken from the numeric suffix of the clicked chkSIG button; 0 means none
    ''' chosen yet.
    ''' </summary>
    Private nOpcion As Integer = 0
    ''' <summary>
    ''' Wizard page within the chosen operation; 0 is the operation-choice page.
    ''' </summary>
    Private nPagina As Integer = 0

    ''' <summary>
    ''' Layer IDE values are used as 1-based positions into this view, so IDE 3 is read with
    ''' Item(2).
    ''' </summary>
    Private fVistaSIG As clsVista
    '~~~~~~~~~~~~~~~
    Dim oArchivo As funGene.clsArchivo

    Public Sub New(ByVal _miVista As clsVista)

        MyBase.New()
        InitializeComponent()
        fVistaSIG = _miVista
    End Sub


#Region " Gestiona pestañas "

    ''' <summary>
    ''' For 3 (clip) ComboBox_1 lists every layer and ComboBox_2 only polygon layers; for 6
    ''' ComboBox_1 lists only polygon layers. Any other value leaves the combos untouched.
    ''' </summary>
    Private Sub cargaCombos(ByVal nnn As Integer)
        Dim fCapa As clsCapa
        Select Case nnn
            Case 3
                ComboBox_1.Items.Clear()
                For Each fCapa In fVistaSIG.Enumera
                    ComboBox_1.Items.Add(New funGene.funDeclara.vTipoDuplo(fCapa.IDE, fCapa.Nombre))
                Next
                ' Moving the selection to the first item raises SelectedIndexChanged, which
                ' recomputes and unchecks CheckBox1 for that layer.
                ComboBox_1.SelectedIndex = 0
                ComboBox_2.Items.Clear()
                For Each fCapa In fVistaSIG.Enumera
                    If fCapa.Tipo_Elemento = TipoFormas.Poligonos Then
                        ComboBox_2.Items.Add(New funGene.funDeclara.vTipoDuplo(fCapa.IDE, fCapa.Nombre))
                    End If
                Next
                ComboBox_2.SelectedIndex = 0

            Case 6
                ComboBox_1.Items.Clear()
                For Each fCapa In fVistaSIG.Enumera
                    If fCapa.Tipo_Elemento = TipoFormas.Poligonos Then
                        ComboBox_1.Items.Add(New funGene.funDeclara.vTipoDuplo(fCapa.IDE, fCapa.Nombre))
                    End If
                Next
                ComboBox_1.SelectedIndex = 0

        End Select
    End Sub

    ''' <summary>
    ''' Returns True only when the conversion produced a named layer that was written to oArchivo
    ''' and added to the view; a False result keeps the wizard open because btn_Click exits before
    ''' closing.
    ''' </summary>
    Private Function sigCapaLin() As Boolean
        Dim miVTD As funGene.funDeclara.vTipoDuplo
        Dim fCapaInput, fCapaOK As clsCapa
        Dim nTipoLy As TipoCapa
        Dim nTipoElemento As TipoFormas
        Dim cW As Cursor
        cW = Cursor
        Cursor = Cursors.WaitCursor
        sigCapaLin = False
        miVTD = ComboBox_1.SelectedItem
        fCapaInput = fVistaSIG.Item(miVTD.nIDE - 1)
        nTipoLy = fCapaInput.Tipo_Capa
        nTipoElemento = fCapaInput.Tipo_Elemento
        If (nTipoLy = TipoCapa.tipoShape) And (nTipoElemento = TipoFormas.Poligonos) Then
            If Trim(txtBuscar_0.Text) = "" Then
                MsgBox("Es imprescindible seleccionar un fichero shp destino", 48)
            Else
                ' The flag is passed as True only when CheckBox1 is both checked and enabled, and
                ' it is enabled only while the chosen layer is the view's active layer.
                fCapaOK = funTransform.pasar2CapaDeLineas(CType(fCapaInput, clsCapaShape), CheckBox1.Checked And CheckBox1.Enabled)
                If Not fCapaOK Is Nothing Then
                    ' AndAlso means the file is written only when the result has a non-empty name.
                    If fCapaOK.Nombre <> "" AndAlso
                        fCapaOK.ficheroCapaEscribe(oArchivo) Then
                        If fVistaSIG.AddCapa(fCapaOK.Tipo_Capa, fCapaOK.Archivo, fCapaOK, Nothing) Then
                            fVistaSIG.actualizaMapa(fCapaOK)
                            sigCapaLin = True
                        End If
                    End If
                End If
            End If
        Else
            MsgBox("La capa a transformar debe ser tipo vector y de polígonos", 48)
        End If
        ' The saved cursor is restored on every path that returns normally, including the
        ' message-box branches.
        Cursor = cW
    End Function

    ''' <summary>
    ''' Validates in order (distinct layers, vector input, vector polygon clip layer, destination
    ''' chosen), showing one message and returning False at the first failure.
    ''' </summary>
    Private Function sigClipear() As Boolean
        Dim fCTroquelada, fCResultado, fCTroquel As clsCapa
        Dim cW As Cursor
        Dim miVTD As funGene.funDeclara.vTipoDuplo
        Dim miVTD2 As funGene.funDeclara.vTipoDuplo
        cW = Cursor
        Cursor = Cursors.WaitCursor
        sigClipear = False
        miVTD = ComboBox_1.SelectedItem        'capa que se va a troquelar input1
        miVTD2 = ComboBox_2.SelectedItem       'capa que hace de troquel input2
        ' A polygon layer appears in both combos, so the same layer can be picked twice; IDEs are
        ' compared to reject that.
        If miVTD.nIDE = miVTD2.nIDE Then
            MsgBox("Las capas deben ser distintas", 48)
        Else
            fCTroquelada = fVistaSIG.Item(miVTD.nIDE - 1) 'la que se va a troquelar
            If Not (fCTroquelada.Tipo_Capa = TipoCapa.tipoShape) Then
                MsgBox("La capa que se va a troquelar debe ser de tipo vector", 48)
            Else
                fCTroquel = fVistaSIG.Item(miVTD2.nIDE - 1)   'la que hace de troquel
                If Not ((fCTroquel.Tipo_Capa = TipoCapa.tipoShape) And (fCTroquel.Tipo_Elemento = TipoFormas.Poligonos)) Then
                    MsgBox("La capa troquel debe ser vectorial y de tipo polígonos", 48)
                ElseIf Trim(txtBuscar_0.Text) = "" Then
                    MsgBox("Es imprescindible seleccionar un fichero shp destino", 48)
                Else
                    ' As in sigCapaLin, each checkbox counts only while enabled, that is, while
                    ' its combo shows the active layer.
                    fCResultado = funTransform.clipearDosCapas(CType(fCTroquelada, clsCapaShape), CType(fCTroquel, clsCapaShape), CheckBox1.Checked And CheckBox1.Enabled, CheckBox2.Checked And CheckBox2.Enabled)
                    If Not fCResultado Is Nothing Then
                        If fCResultado.Nombre <> "" AndAlso
                            fCResultado.ficheroCapaEscribe(oArchivo) Then
                            If fVistaSIG.AddCapa(fCResultado.Tipo_Capa, fCResultado.Archivo, fCResultado, Nothing) Then
                                fVistaSIG.actualizaMapa(fCResultado)
                                sigClipear = True
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Cursor = cW
    End Function

    ''' <summary>
    ''' Hides every GroupBox beside grupo0, then shows the controls for the page code; a code with
    ''' no case, such as 101, leaves all group boxes hidden.
    ''' </summary>
    Private Sub visualizaControles()
        Dim Ctrl As Control

        For Each Ctrl In grupo0.Parent.Controls
            If (TypeName(Ctrl) = "GroupBox") Then
                CType(Ctrl, GroupBox).Visible = False
            End If
        Next Ctrl

        'CASOS VISUALIZAR CONTROL NUMERADOS

        Dim nn As Integer
        ' Option 3 on page 1 gives 301, the clip page; option 6 on page 1 gives 601, the
        ' conversion page.
        nn = 100 * nOpcion + nPagina

        Select Case nn
            ' Page 0 of any option shows the chooser; Siguiente is enabled only once an option is
            ' picked, since nn is 0 with none.
            Case 0, 100, 200, 300, 400, 500, 600
                grupo0.Visible = True
                btn_1.Enabled = False
                btn_2.Text = "Siguiente >"
                btn_2.Enabled = CBool(nn > 0)

            ' The conversion page needs one layer, so the second label, combo and checkbox are
            ' hidden.
            Case 601
                cargaCombos(nOpcion)
                grupo1_1.Location = grupo0.Location
                Label1.Text = "Capa de polígonos a transformar"
                Label1.Visible = True
                ComboBox_1.Visible = True
                CheckBox1.Visible = True
                Label2.Visible = False

                ComboBox_2.Visible = False
                CheckBox2.Visible = False
                grupo1_1.Visible = True

                btn_1.Enabled = True
                ' Changing the caption makes btn_Click run the operation on the next press instead
                ' of advancing a page.
                btn_2.Text = "Terminar"

            ' The clip page shows both layer rows: the layer to clip and the polygon layer used as
            ' the cutter.
            Case 301
                cargaCombos(nOpcion)
                grupo1_1.Location = grupo0.Location
                Label1.Text = "Capa que se va a clipear"

                Label1.Visible = True
                ComboBox_1.Visible = True
                CheckBox1.Visible = True
                Label2.Visible = True

                ComboBox_2.Visible = True
                CheckBox2.Visible = True
                grupo1_1.Visible = True

                btn_1.Enabled = True
                btn_2.Text = "Terminar"


        End Select
    End Sub

#End Region

#Region " Generales "
    ''' <summary>
    ''' Also called directly from frmOperSIG_Load when the view has no layers.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Dim boton As Button = TryCast(sender, Button)
        bCerrarForm = True
        Me.DialogResult = DialogResult.Cancel
        ' bCerrarForm must be set before DialogResult and Close, or the Closing handler cancels them.
        Me.Close()
    End Sub

    ''' <summary>
    ''' btn_1 steps back one page; btn_2 either advances or, when its caption is "Terminar", runs
    ''' the operation for nOpcion.
    ''' </summary>
    Private Sub btn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_1.Click, btn_2.Click

        Dim boton As Button = CType(sender, Button)
        If boton.Name = "" Then Exit Sub
        Dim nIndex As Integer = funGene.funMisce.getIndex(boton.Name)

        Select Case nIndex

            Case 1
                nPagina -= 1
                Call visualizaControles()
            Case Else
                ' Only options 3 and 6 run an operation; the other options close with OK without
                ' doing any work.
                If boton.Text = "Terminar" Then

                    Select Case nOpcion
                        Case 1
                        Case 2
                        Case 3
                            If Not sigClipear() Then Exit Sub

                        Case 4
                        Case 5


                        Case 6
                            If Not sigCapaLin() Then Exit Sub

                    End Select
                    ' Reached only after a successful operation, or for an option with no
                    ' operation.
                    bCerrarForm = True
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                Else
                    nPagina += 1
                    Call visualizaControles()
                End If
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Makes the image buttons with the same AlternativeGroup in one parent act as a radio group,
    ''' then restarts the wizard at page 0 of the chosen option.
    ''' </summary>
    Private Sub chkSIG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSIG_1.Click, chkSIG_2.Click, chkSIG_3.Click, chkSIG_4.Click, chkSIG_5.Click, chkSIG_6.Click
        Dim chkSelf As braraZo.ctlBotonBouncingHover = CType(sender, braraZo.ctlBotonBouncingHover)
        Dim parn As Control = chkSelf.Parent
        Dim contNamesContainer As Control.ControlCollection = parn.Controls
        ' Clicks on a button that does not report itself Selected are ignored.
        If chkSelf.Name = "" Or Not chkSelf.Selected Then Exit Sub

        Dim nIndex As Integer = funGene.funMisce.getIndex(chkSelf.Name)

        For Each Control As Control In contNamesContainer
            ' Runtime type names are compared so only buttons of the sender's type are reset.
            If TypeName(Control) = TypeName(sender) Then
                If (CType(Control, braraZo.ctlBotonBouncingHover)).AlternativeGroup = chkSelf.AlternativeGroup Then
                    CType(Control, braraZo.ctlBotonBouncingHover).Image = chkSelf.Imagen1 'NO SELECCIONADO
                End If
            End If
        Next
        ' Every button in the group, including this one, was just set to Imagen1, so only this one
        ' ends with Imagen2.
        chkSelf.Image = chkSelf.Imagen2

        nOpcion = nIndex
        nPagina = 0
        Call visualizaControles()
    End Sub

    ''' <summary>
    ''' An empty file name from the browse dialog leaves the previous oArchivo and text box
    ''' unchanged.
    ''' </summary>
    Private Sub cmdBuscar_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar_0.Click
        Dim fTipo As String
        fTipo = "ESRI Shapefiles (*.shp)|*.shp|" & strSapCH
        Dim oNuevo As funGene.clsArchivo = New funGene.clsArchivo
        ' oArchivo is replaced on each accepted browse and is the target written later by
        ' ficheroCapaEscribe.
        oNuevo = CType(funGene.funGene.buscaArchivo(False, oNuevo, "Fichero Vectorial para salida de resultados...", fTipo, 1, False)(0), funGene.clsArchivo)
        If oNuevo.NombreArchivo <> "" Then
            oArchivo = oNuevo
            txtBuscar_0.Text = oArchivo.NombreCompleto
        End If
    End Sub

    ''' <summary>
    ''' Enables the matching checkbox only when the selected layer is the view's active layer, and
    ''' always unchecks it, so a choice never carries over to another layer; with the active layer
    ''' at IDE 2, picking IDE 2 enables it and picking IDE 4 disables it.
    ''' </summary>
    Private Sub ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_1.SelectedIndexChanged, ComboBox_2.SelectedIndexChanged
        Dim oCBO As ComboBox = CType(sender, ComboBox)
        If oCBO.Name = "" Then Exit Sub
        Dim nIndex As Integer = funGene.funMisce.getIndex(oCBO.Name)
        Dim vt As funGene.funDeclara.vTipoDuplo = CType(oCBO.SelectedItem, funGene.funDeclara.vTipoDuplo)
        ' Suffix 1 is ComboBox_1 and CheckBox1; any other suffix maps to CheckBox2.
        If nIndex = 1 Then 'La del troquel no está aquí en primer lugar
            CheckBox1.Enabled = CBool(vt.nIDE = fVistaSIG.capaActiva.IDE)
            CheckBox1.Checked = False
        Else
            CheckBox2.Enabled = CBool(vt.nIDE = fVistaSIG.capaActiva.IDE)
            CheckBox2.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Any close request while bCerrarForm is False is cancelled, including the window's own close
    ''' box.
    ''' </summary>
    Private Sub frmOperSIG_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        e.Cancel = Not bCerrarForm
    End Sub

    ''' <summary>
    ''' Sizes the form, then either closes through the cancel handler when the view is empty or
    ''' enables the options and shows page 0.
    ''' </summary>
    Private Sub frmOperSIG_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bEstado As Boolean()
        Dim bAbre As Boolean = True
        ' Indices 0 to 6, all False, so slot n matches chkSIG_n and slot 0 is unused.
        ReDim bEstado(6)

        '08/05/2008 pongo el tamaño estándar al abrir un fomulario
        Me.Size = New Size(CInt(290 * CurrentAutoScaleDimensions.Width / 6), CInt(290 * CurrentAutoScaleDimensions.Height / 13))
        '**********************

        If fVistaSIG.Count < 1 Then bAbre = False
        If bAbre Then

            ' Options 3 and 6 become enabled only when the view has more than one layer and at
            ' least one polygon layer; with a single layer nothing is enabled. Options 1, 2, 4 and
            ' 5 are never set and stay disabled.
            If fVistaSIG.Count > 1 Then
                Dim fCapa As clsCapa
                For Each fCapa In fVistaSIG.Enumera
                    If fCapa.Tipo_Elemento = TipoFormas.Poligonos Then
                        bEstado(3) = True
                        bEstado(6) = True

                        Exit For
                    End If
                Next
            End If
            chkSIG_1.Enabled = bEstado(1)
            lblSIG_1.Enabled = bEstado(1)
            chkSIG_2.Enabled = bEstado(2)
            lblSIG_2.Enabled = bEstado(2)
            chkSIG_3.Enabled = bEstado(3)
            lblSIG_3.Enabled = bEstado(3)
            chkSIG_4.Enabled = bEstado(4)
            lblSIG_4.Enabled = bEstado(4)
            chkSIG_5.Enabled = bEstado(5)
            lblSIG_5.Enabled = bEstado(5)
            chkSIG_6.Enabled = bEstado(6)
            lblSIG_6.Enabled = bEstado(6)


            ' Page code 0 shows the chooser with Siguiente disabled until an option is clicked.
            nOpcion = 0
            nPagina = 0
            Call visualizaControles()
        Else
            'cancelar
            Call btnCancelar_Click(sender, e)
        End If

    End Sub


End Class

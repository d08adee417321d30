' Edits one slug test of a project and lists the test's interpretations in a read-only grid.
' meteDatos copies the test into the controls with bMeMeto held False, so the change handlers
' neither write back nor flag edits while loading. After loading, the focus, key, text and
' selection handlers copy each edited value into eseEnsayo and set bHayCambios. Toolbar buttons
' and double clicks go through mnuPop to add, view or remove interpretations, which keeps table
' rows, the test's list and the raised events in step. Callers collect the project through
' sacaDatos, and the form only closes for real after cerrarMe.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data
Imports System.Resources
Imports System.Threading

#Disable Warning BC42016 ' Conversión de "Integer" a "String".
#Disable Warning BC42105 ' No siempre se devuelve un valor de la función
#Disable Warning BC42106 ' No siempre se devuelve un valor de la función
''' <summary>
''' Implements the child-form and popup interfaces, so the owner drives it through iniFormu,
''' MeteDatos, SacaDatos, validar, comprobar, cerrarMe and mnuPop, and listens for HeCambiado.
''' </summary>
Friend Class frmDatosEnsayo
    Inherits braraZo.ctlFormRelleno
    Implements funGene.funDeclara.IFormuChild
    Implements funGene.funDeclara.IFormuPop

    ''' <summary>
    ''' miTabla holds one row per interpretation, in the same order as
    ''' eseEnsayo.LasInterpretaciones. dv_1 is its view, sorted by Item and bound to the grid, and
    ''' cambiaLinea searches it by Item number.
    ''' </summary>
    Private miTabla As DataTable
    Private dv_1 As DataView

    ''' <summary>
    ''' Every handler writes edits straight into eseEnsayo, the test loaded by meteDatos.
    ''' eseProyecto is what sacaDatos hands back.
    ''' </summary>
    Private eseProyecto As funSLUG.clsProyectoSlugTest
    Private eseEnsayo As funSLUG.clsEnsayoSlug

    ''' <summary>
    ''' Both start from the constructor's miOrden. Orden is also passed to controlValorCampo when a
    ''' field loses focus.
    ''' </summary>
    Private nIndice As Integer
    Private nOrden As Integer

    ''' <summary>
    ''' bHayCambios gathers unsaved edits until sacaDatos moves them into the project or meteDatos
    ''' resets them. bMeMeto is False while meteDatos fills the controls and True afterwards, and
    ''' the handlers test it so that programmatic changes are not taken as user edits.
    ''' </summary>
    Private bHayCambios As Boolean
    Private bMeMeto As Boolean

    Private nOpcion As Integer

    Private pAquiEstoy As Drawing.Point

    ''' <summary>
    ''' Text of a box at the moment it gained focus. LostFocus and TextChanged compare against it to
    ''' detect a real edit.
    ''' </summary>
    Private sTexto As String

    ''' <summary>
    ''' Set only by cerrarMe. While it is False, FormClosing cancels every close.
    ''' </summary>
    Private bCerrarForm As Boolean

    ''' <summary>
    ''' Raised on Deactivate when bHayCambios is set, passing this form.
    ''' </summary>
    Public Event HeCambiado(ByVal obj As funGene.funDeclara.IFormuChild) Implements funGene.funDeclara.IFormuChild.HeCambiado

    Public Event CambiaNivel(ByVal eseEnsayo As funSLUG.clsEnsayoSlug)
    Public Event CambiaNombre()
    Public Event CambiaPesta(ByVal nIndex As Integer)
    Public Event CambiaTipoEnsayo()

    ''' <summary>
    ''' These events let listeners follow the grid. MeterItem, QuitarItem and QuitarTodos follow
    ''' additions and removals, ActualItem follows the selected row, and VerItem asks for one
    ''' interpretation to be shown.
    ''' </summary>
    Public Event VerMedidas(ByVal eseEnsayo As funSLUG.clsEnsayoSlug)
    Public Event ActualItem(ByVal eseItem As funSLUG.clsInterpretaSlug)
    Public Event MeterItem(ByVal eseItem As funSLUG.clsInterpretaSlug, ByVal bVerItem As Boolean)
    Public Event QuitarItem(ByVal eseItem As funSLUG.clsInterpretaSlug)
    Public Event QuitarTodos()
    Public Event VerItem(ByVal eseItem As funSLUG.clsInterpretaSlug)

#Region "Propiedes"
    Public Property HayCambios() As Boolean Implements funGene.funDeclara.IFormuChild.HayCambios
        Get
            Return bHayCambios
        End Get
        Set(ByVal value As Boolean)
            bHayCambios = value
        End Set
    End Property

    Public Property Index() As Integer Implements funGene.funDeclara.IFormuChild.Index
        Get
            Return nIndice
        End Get
        Set(ByVal Value As Integer)
            nIndice = Value
        End Set
    End Property

    Public Property LocaPorDefecto As Drawing.Point Implements funGene.funDeclara.IFormuChild.LocaPorDefecto
        Get
            Return pAquiEstoy
        End Get
        Set(ByVal value As Drawing.Point)
            pAquiEstoy = value
        End Set
    End Property

    Public Property MeMeto() As Boolean Implements funGene.funDeclara.IFormuChild.MeMeto
        Get
            Return bMeMeto
        End Get
        Set(ByVal value As Boolean)
            bMeMeto = value
        End Set
    End Property

    Public Property Orden As Integer Implements funGene.funDeclara.IFormuChild.Orden
        Get
            Return nOrden
        End Get
        Set(ByVal Value As Integer)
            nOrden = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting Ensayo calls the private meteDatos overload, which reloads every control and the
    ''' grid from the given test and clears bHayCambios.
    ''' </summary>
    Public Property Ensayo As funSLUG.clsEnsayoSlug
        Get
            Return eseEnsayo
        End Get
        Set(ByVal value As funSLUG.clsEnsayoSlug)
            MeteDatos(value)
        End Set
    End Property

    Public ReadOnly Property Proyecto As funGene.clsProyecto Implements funGene.funDeclara.IFormuChild.proyecto
        Get
            Return eseProyecto
        End Get
    End Property

    Public Property Nombre As String Implements funGene.funDeclara.IFormuChild.Nombre
    Public Property Texto As String Implements funGene.funDeclara.IFormuChild.Texto
#End Region

    ''' <summary>
    ''' The thread UI culture is set before reading strings, because ResourceManager.GetString
    ''' without a culture argument looks up the current UI culture. Any exception raised while
    ''' relabelling is reported through idiomaError, and the labels not yet reached keep their old
    ''' text.
    ''' </summary>
    Public Sub cambiaIdioma() Implements funGene.funDeclara.IFormuChild.cambiaIdioma

		Try
			Dim miRsx As New ResourceManager(GetType(frmDatosEnsayo))
			Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(funDeclara.idiomaAplicacion)
			Me.Text = miRsx.GetString("titulo")

			lblIndice_1.Text = funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_PROYECTO)
			lblIndice_3.Text = funGene.funExtensiones.ToUpperFirst(funHidro.funDeclara.APLI_HIDRO_ITEM_POZO)
			lblIndice_5.Text = funGene.funExtensiones.ToUpperFirst(funSLUG.funDeclara.APLI_SLUG_ITEM_ENSAYO)
			lblIndice_7.Text = miRsx.GetString("lblI_7") & "..."

			grpDatos.Text = miRsx.GetString("grp_1")

			lblRotulo_10.Text = miRsx.GetString("lbl_10")
			lblRotulo_11.Text = miRsx.GetString("lbl_11")
			lblRotulo_12.Text = miRsx.GetString("lbl_12")

			lblRotulo_13.Text = miRsx.GetString("lbl_13")
			funDeclara.elToolTip.SetToolTip(txtDatos_14, miRsx.GetString("tool_14"))
			funDeclara.elToolTip.SetToolTip(lblRotulo_14, miRsx.GetString("tool_14"))
			lblRotulo_15.Text = miRsx.GetString("lbl_15")
			lblRotulo_15a.Text = funGene.funDeclara.APLI_GENE_ITEM_PREPOSI_DESDE
			lblRotulo_15b.Text = funGene.funDeclara.APLI_GENE_ITEM_PREPOSI_HASTA
			funDeclara.elToolTip.SetToolTip(txtDatos_17, miRsx.GetString("tool_17"))
			funDeclara.elToolTip.SetToolTip(lblRotulo_17, miRsx.GetString("tool_17"))
			funDeclara.elToolTip.SetToolTip(txtDatos_18, miRsx.GetString("tool_18"))
			funDeclara.elToolTip.SetToolTip(lblRotulo_18, miRsx.GetString("tool_18"))
			funDeclara.elToolTip.SetToolTip(txtDatos_19, miRsx.GetString("tool_19"))
			funDeclara.elToolTip.SetToolTip(lblRotulo_19, miRsx.GetString("tool_19"))
			lblRotulo_20.Text = miRsx.GetString("lbl_20")
			lblRotulo_21.Text = miRsx.GetString("lbl_21")
			funDeclara.elToolTip.SetToolTip(NumericUpDown_1, miRsx.GetString("tool_21"))
			funDeclara.elToolTip.SetToolTip(lblRotulo_21, miRsx.GetString("tool_21"))
			funDeclara.elToolTip.SetToolTip(txtDatos_22, miRsx.GetString("tool_22"))
			funDeclara.elToolTip.SetToolTip(lblRotulo_22, miRsx.GetString("tool_22"))
			funDeclara.elToolTip.SetToolTip(txtDatos_23, miRsx.GetString("tool_23"))
			funDeclara.elToolTip.SetToolTip(lblRotulo_23, miRsx.GetString("tool_23"))
			funDeclara.elToolTip.SetToolTip(txtDatos_24, miRsx.GetString("tool_24"))
			funDeclara.elToolTip.SetToolTip(lblRotulo_24, miRsx.GetString("tool_24"))
			lblRotulo_25.Text = miRsx.GetString("lbl_14")
			funDeclara.elToolTip.SetToolTip(txtDatos_26, miRsx.GetString("tool_26"))
			funDeclara.elToolTip.SetToolTip(lblRotulo_26, miRsx.GetString("tool_26"))
			lblRotulo_27.Text = miRsx.GetString("lbl_27")
			rb_1.Text = miRsx.GetString("rb_1")
			rb_2.Text = miRsx.GetString("rb_2")

			grpTabla.Text = miRsx.GetString("grp_2")

            cmdBoton_11.ToolTipText = miRsx.GetString("cmd11")
            cmdBoton_12.ToolTipText = miRsx.GetString("cmd12")
            cmdBoton_14.ToolTipText = miRsx.GetString("cmd14")
            cmdBoton_21.ToolTipText = miRsx.GetString("cmd21")

			' Headers are reapplied only once the grid is bound. On the first call from Load the
			' grid has no source yet, so agregarEstiloDataGrid sets the headers later.
			If DataGridView_1.DataSource IsNot Nothing Then
                agregarEstiloGrid_Titulos(DataGridView_1)
            End If

            ' The type list is rebuilt with translated names, so the selected position is saved
            ' first and restored afterwards. For example, position 2 is selected again because the
            ' enum order is unchanged. A previous position of -1, or an empty list, leaves nothing
            ' selected.
            Dim nItem As Integer = -1
            If cmbDatos_1.Items.Count > 0 Then nItem = cmbDatos_1.SelectedIndex
            cmbDatos_1.Items.Clear()
            For Each eseTipo As funSLUG.funDeclara.tipo_ensayo In System.Enum.GetValues(GetType(funSLUG.funDeclara.tipo_ensayo))
                cmbDatos_1.Items.Add(New funGene.funDeclara.vTipoDuplo(eseTipo, funSLUG.funDeclara.EnumToString(eseTipo)))
            Next
            If cmbDatos_1.Items.Count > 0 And nItem > -1 Then cmbDatos_1.SelectedIndex = nItem


		Catch ex As Exception
			funGene.funDeclara.idiomaError(funDeclara.idiomaAplicacion)
		End Try

	End Sub

    ''' <summary>
    ''' Setting bCerrarForm before Close lets FormClosing pass. Any exception during closing is
    ''' swallowed.
    ''' </summary>
    Public Sub cerrarMe() Implements funGene.funDeclara.IFormuChild.cerrarMe
        Try
            bCerrarForm = True
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' For a constant-head test, the rate in txtDatos_22 must be positive. A value such as 0 or -3
    ''' shows a warning, and Exit Function then returns the default False. Other test types pass
    ''' with no checks.
    ''' </summary>
    Public Function comprobar() As Boolean Implements funGene.funDeclara.IFormuChild.comprobar

        Dim bSiguiente As Boolean = False
        Dim sAviso As String = ""
        Dim nTemp As Single

        If eseEnsayo.TipoEnsayo = funSLUG.funDeclara.tipo_ensayo.NivelCte Then
            nTemp = funGene.funExtensiones.ToNumber(txtDatos_22.Text)
            If nTemp <= 0 Then
                MessageBox.Show(funSLUG.funDeclara.APLI_SLUG_AVISO101, funGene.funDeclara.APLI_GENE_AVISO37, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If
        End If

        bSiguiente = True

        Return bSiguiente

    End Function

    Public Sub habilitaMe(ByVal bSi As Boolean) Implements funGene.funDeclara.IFormuChild.habilitaMe
        Me.Enabled = bSi
    End Sub

    ''' <summary>
    ''' Limits the start picker to funDeclara.fIni through fFin and NUEMP to 1 through 100;
    ''' meteDatos relies on these ranges when it clamps values. The grid Tag must be set before
    ''' actualizaGrid, because the table is named after it and the styling compares it.
    ''' </summary>
    Public Sub iniFormu() Implements funGene.funDeclara.IFormuChild.iniFormu

        DateTimePicker_1.MinDate = funDeclara.fIni
        DateTimePicker_1.MaxDate = funDeclara.fFin

        NumericUpDown_1.Minimum = 1
		NumericUpDown_1.Maximum = 100

        DataGridView_1.Tag = "Interpretaciones"
        actualizaGrid()

		bHayCambios = False

	End Sub

    ''' <summary>
    ''' Loads the first test of the first well, so the project needs at least one well holding at
    ''' least one test. The private overload does the filling, and the change flag is cleared again
    ''' afterwards.
    ''' </summary>
    Public Function meteDatos(ByVal miProyecto As funGene.clsProyecto) As Boolean Implements funGene.funDeclara.IFormuChild.MeteDatos

        eseProyecto = miProyecto
        meteDatos(CType(eseProyecto.LosPozos(0).LosEnsayos(0), funSLUG.clsEnsayoSlug))
        bHayCambios = False

        Return True

    End Function

    ''' <summary>
    ''' Keeps bMeMeto False while filling, so TextChanged, CheckedChanged and the other handlers
    ''' neither store values nor flag them; it becomes True only at the end. The grid rows are
    ''' rebuilt here as well.
    ''' </summary>
    Private Function meteDatos(ByVal miEnsayo As funSLUG.clsEnsayoSlug) As Boolean

        eseEnsayo = miEnsayo
        bMeMeto = False

        txtDatos_10.Text = eseEnsayo.Nombre
        ' The start is clamped into the picker's range before assignment, because a DateTimePicker
        ' throws on values outside MinDate..MaxDate. For example, a start earlier than fIni is
        ' shown as fIni. When the shown value changes, ValueChanged stores the clamped date back
        ' into FechaInicio.
        DateTimePicker_1.Value = funGene.funMates.fMax(DateTimePicker_1.MinDate, funGene.funMates.fMin(eseEnsayo.FechaInicio, DateTimePicker_1.MaxDate))
        ' ValueChanged shows the end only when the start changes; a test that starts when the one
        ' shown before did would keep that test's end.
        cambiaDuracion(DateInterval.Second)

        ' bMeMeto is briefly True so that SelectedIndexChanged applies the type, enabling the
        ' toolbar and locking the combo once a type is set. Whether the new vTipoDuplo instance
        ' selects a list entry depends on how vTipoDuplo compares equal. The flag the handler
        ' raises is cleared at the end of this method.
        If cmbDatos_1.Items.Count > 0 Then
            bMeMeto = True
            Dim eseTipo As New funGene.funDeclara.vTipoDuplo(eseEnsayo.TipoEnsayo, funSLUG.funDeclara.EnumToString(eseEnsayo.TipoEnsayo))
            cmbDatos_1.SelectedItem = eseTipo
            bMeMeto = False
        End If
        txtDatos_14.Text = eseEnsayo.H.ToString
        txtDatos_15.Text = eseEnsayo.nIniTramo.ToString
        txtDatos_16.Text = eseEnsayo.nFinTramo.ToString
        txtDatos_17.Text = eseEnsayo.RC.ToString
        txtDatos_18.Text = eseEnsayo.RW.ToString
        txtDatos_19.Text = eseEnsayo.LI.ToString
        txtDatos_20.Text = eseEnsayo.sObserva
        ' NumericUpDown_1 accepts only 1..100 (see iniFormu), so NUEMP is clamped before
        ' assignment. For example, 0 becomes 1 and 250 becomes 100. The clamped value is written
        ' back to the test without flagging a change (ValueChanged does not run when the box
        ' already shows it, as a new test's 0 shown as 1 did, and the report printed 0).
        Dim nNUEMP As Integer = funGene.funMates.fMax(1, funGene.funMates.fMin(eseEnsayo.NUEMP, 100))
		NumericUpDown_1.Value = nNUEMP
        eseEnsayo.NUEMP = nNUEMP
		txtDatos_22.Text = eseEnsayo.QQ.ToString
		txtDatos_23.Text = eseEnsayo.H0.ToString
        ' For a constant-head test the H0 box shows H, which matches the LostFocus handler: there,
        ' editing H also sets H0.
        If eseEnsayo.TipoEnsayo = funSLUG.funDeclara.tipo_ensayo.NivelCte Then
            txtDatos_23.Text = eseEnsayo.H.ToString
        End If
        txtDatos_24.Text = eseEnsayo.LW.ToString
		txtDatos_25.Text = eseEnsayo.NivelIni.ToString
		' rb_2 is set explicitly to the opposite state. CheckedChanged ignores both changes here
		' because bMeMeto is still False.
		rb_1.Checked = eseEnsayo.bSoyLibre
		rb_2.Checked = Not rb_1.Checked

		' Rows are cleared and re-added in list order, so Item numbers run 1..n and table row i
		' holds LasInterpretaciones(i).
		miTabla.Clear()
		For Each eseItem As funSLUG.clsInterpretaSlug In eseEnsayo.LasInterpretaciones
			meteItem(eseItem)
		Next

		bMeMeto = True
		bHayCambios = False

		Return True

	End Function

	''' <summary>
	''' The OR keeps an earlier project change flag even when this form has none. The local flag is
	''' then cleared so that the same edits are not reported again through HeCambiado.
	''' </summary>
	Public Function sacaDatos() As funGene.clsProyecto Implements funGene.funDeclara.IFormuChild.SacaDatos

        eseProyecto.HayCambios = eseProyecto.HayCambios Or bHayCambios
        bHayCambios = False

        Return eseProyecto

    End Function

    ''' <summary>
    ''' Puts the interval ends in order, writing the smaller value as the start and the larger as
    ''' the end, in both the boxes and the test. For example, 12 and 5 become 5 and 12. It runs only
    ''' when both boxes have text and always returns True.
    ''' </summary>
    Public Function validar() As Boolean Implements funGene.funDeclara.IFormuChild.validar

        Dim bSiguiente As Boolean = True

        If txtDatos_15.Text <> "" And txtDatos_16.Text <> "" Then
            Dim nIni As Single = funGene.funExtensiones.ToNumber(txtDatos_15.Text)
            Dim nFin As Single = funGene.funExtensiones.ToNumber(txtDatos_16.Text)

            Dim nTemp As Single = funGene.funMates.fMin(nIni, nFin)
            txtDatos_15.Text = funGene.funCadenas.fFormatoLimitado(nTemp, 5, True)
            eseEnsayo.nIniTramo = nTemp
            nTemp = funGene.funMates.fMax(nIni, nFin)
            txtDatos_16.Text = funGene.funCadenas.fFormatoLimitado(nTemp, 5, True)
            eseEnsayo.nFinTramo = nTemp
        End If

        Return bSiguiente

    End Function

    ''' <summary>
    ''' The Item number is the current row count plus one, so rows added in order are numbered 1, 2,
    ''' 3. The row holds formatted values only and keeps no link to the object.
    ''' </summary>
    Private Sub meteItem(ByVal eseItem As funSLUG.clsInterpretaSlug)

		Dim nRow As Integer = miTabla.Rows.Count
		Dim miRow As DataRow = miTabla.NewRow
		miRow("Item") = nRow + 1
        miRow("Modo") = funSLUG.funDeclara.EnumToString(eseItem.MODO)
        ' Cooper rows fill T and S. All other methods fill K, and high conductivity also fills Le.
        ' Unused columns stay DBNull.
        If eseItem.MODO = funSLUG.funDeclara.metodo_interpreta.Cooper Then
            miRow("T") = funGene.funCadenas.fFormatoLimitado(eseItem.nTT, 3, True)
            miRow("S") = funGene.funCadenas.fFormatoLimitado(eseItem.nSS, 3, True)
        Else
            miRow("K") = funGene.funCadenas.fFormatoLimitado(eseItem.nKK, 3, True)
            If eseItem.MODO = funSLUG.funDeclara.metodo_interpreta.AltaConduc Then
				miRow("Le") = funGene.funCadenas.fFormatoLimitado(eseItem.LE, 3, True)
			End If
		End If
		miTabla.Rows.Add(miRow)
		miRow = Nothing

	End Sub

	''' <summary>
	''' Collects the Item numbers from the first column of every selected grid row, in grid order.
	''' </summary>
	Private Function multiItem() As List(Of Integer)

		Dim eInd As New List(Of Integer)
		For Each eseFila As DataGridViewRow In DataGridView_1.Rows
			If eseFila.Selected Then
				eInd.Add(CInt(eseFila.Cells(0).Value))
			End If
		Next

		Return eInd

	End Function

    ''' <summary>
    ''' The name uses the next row number, so with two rows the new one ends in " 3". The table row,
    ''' the test's list and MeterItem follow in that order. The value returned is the item's IDE,
    ''' which callers treat as its 1-based Item number and reduce by one to get the row index.
    ''' </summary>
    Private Function nuevoItem(ByVal bVerItem As Boolean) As Integer

        Dim miItem As funSLUG.clsInterpretaSlug
        Dim nItem As Integer = miTabla.Rows.Count + 1

        miItem = New funSLUG.clsInterpretaSlug(eseEnsayo) With {.Nombre = funGene.funExtensiones.ToUpperFirst(funSLUG.funDeclara.APLI_SLUG_ITEM_INTERPRETA) & " " & nItem.ToString}
        ' The row goes straight into the table; AllowNew stays off, as reopening it around the
        ' insertion left the grid rows without cells under Mono.
        meteItem(miItem)
        eseEnsayo.AddInterpretacion(miItem)
        RaiseEvent MeterItem(miItem, bVerItem)

        ' cambiaLinea finds the row through the view by this number, selects it and raises
        ' ActualItem.
        nItem = miItem.IDE
        cambiaLinea(DataGridView_1, nItem)

        Return nItem

    End Function

    ''' <summary>
    ''' Reads the grid's binding position over dv_1 and returns the Item number shown in that row.
    ''' It returns -1 when there is no current position, for example on an empty view.
    ''' </summary>
    Private Function numItem() As Integer

        Dim miContexto As CurrencyManager = DataGridView_1.BindingContext.Item(dv_1)
        Dim eFila As DataGridViewRow
        Dim nItem As Integer

        If miContexto.Position >= 0 Then
            eFila = DataGridView_1.Rows(miContexto.Position)
            nItem = CInt(eFila.Cells(0).Value)
        Else
            nItem = -1
        End If

        Return nItem

    End Function

    ''' <summary>
    ''' nIndex is a row index, used both for the table row and for the test's list, which relies on
    ''' both keeping the same order. After confirmation, the row is removed, the rest are
    ''' renumbered, the object is removed from the test and QuitarItem is raised.
    ''' </summary>
    Private Function quitaItem(ByVal nIndex As Integer) As Boolean

        Dim eRes As MsgBoxResult
        Dim sMsg As String
        Dim eseItem As funSLUG.clsInterpretaSlug

        ' The index is checked against 0 and the last row index through InterCerrado before any
        ' item is read.
        If funGene.funMates.InterCerrado(0, nIndex, miTabla.Rows.Count - 1) Then
            eseItem = eseEnsayo.LasInterpretaciones.Item(nIndex)
            sMsg = funTrasero.funDeclara.APLI_TRASERO_AVISO105_1b & eseItem.Nombre & funTrasero.funDeclara.APLI_TRASERO_AVISO105_2
            eRes = MsgBox(sMsg, vbYesNo Or vbQuestion, funGene.funDeclara.APLI_GENE_ITEM_CONFIRMAR)
            If eRes = vbYes Then
                miTabla.Rows.RemoveAt(nIndex)
                renumeraItems()
                eseEnsayo.RemoveInterpretacion(eseItem)
                RaiseEvent QuitarItem(eseItem)
                If miTabla.Rows.Count > 0 Then
                    ' The removed row index is passed as an Item number, so the row selected is
                    ' the one before the removed row. For example, removing index 2 selects Item
                    ' 2, which sits at index 1. Removing index 0 matches no row.
                    cambiaLinea(DataGridView_1, nIndex)
                End If
                Return True
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' Rewrites Item as position plus one so the numbers stay consecutive after a removal; for
    ''' example, Items 1 and 3 become 1 and 2. The view sorts by Item, so the grid order stays the
    ''' same.
    ''' </summary>
    Private Function renumeraItems() As Boolean
        Dim miRow As DataRow

        For i As Integer = 0 To miTabla.Rows.Count - 1
            miRow = miTabla.Rows(i)
            miRow.BeginEdit()
            miRow("Item") = i + 1
            miRow.EndEdit()
        Next

        Return True

    End Function

    ''' <summary>
    ''' Builds a fresh table on each call. The column order here fixes the indices 0..5 used by the
    ''' styling and header code. The view blocks user edits, additions and deletions, so rows change
    ''' only through code. The DataSet variable is dropped, but the table stays reachable through
    ''' miTabla and dv_1.
    ''' </summary>
    Private Sub actualizaGrid()

        Dim dsLocal As New DataSet("MiDataSet")
		miTabla = New DataTable(DataGridView_1.Tag.ToString)

		miTabla.Columns.Add("Item", GetType(System.Int32))
        miTabla.Columns.Add("Modo", GetType(System.String))
		miTabla.Columns.Add("T", GetType(System.Single))
		miTabla.Columns.Add("S", GetType(System.Single))
		miTabla.Columns.Add("K", GetType(System.Single))
		miTabla.Columns.Add("Le", GetType(System.Single))

		dsLocal.Tables.Add(miTabla)
        ' Grid appearance is set before binding, so the rows it creates use the template and
        ' styles.
        marcaTendencia(DataGridView_1)
        dv_1 = dsLocal.Tables(DataGridView_1.Tag.ToString).DefaultView
		dv_1.AllowDelete = False
		dv_1.AllowEdit = False
		dv_1.AllowNew = False
		dv_1.Sort = "Item"
        DataGridView_1.DataSource = dv_1
		agregarEstiloDataGrid(DataGridView_1)

		dsLocal = Nothing

	End Sub

    ''' <summary>
    ''' Styles only the grid whose Tag matches DataGridView_1's. The Item column is centred and
    ''' keeps its sort mode; the others cannot be sorted, and the four numeric columns are right
    ''' aligned at width 56.
    ''' </summary>
    Private Sub agregarEstiloDataGrid(ByVal Grid As DataGridView)

        Dim miTag As String = Grid.Tag.ToString
        Dim dgColumna As DataGridViewColumn

        If miTag = DataGridView_1.Tag.ToString Then

            dgColumna = DataGridView_1.Columns.Item(0)
            dgColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgColumna.ReadOnly = True
            dgColumna.Width = 35

            dgColumna = DataGridView_1.Columns.Item(1)
            dgColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgColumna.SortMode = DataGridViewColumnSortMode.NotSortable
            dgColumna.ReadOnly = True
            dgColumna.Width = 130

			dgColumna = DataGridView_1.Columns.Item(2)
			dgColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			dgColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgColumna.SortMode = DataGridViewColumnSortMode.NotSortable
            dgColumna.ReadOnly = True
            dgColumna.Width = 56

			dgColumna = DataGridView_1.Columns.Item(3)
			dgColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			dgColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgColumna.SortMode = DataGridViewColumnSortMode.NotSortable
            dgColumna.ReadOnly = True
            dgColumna.Width = 56

			dgColumna = DataGridView_1.Columns.Item(4)
			dgColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			dgColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgColumna.SortMode = DataGridViewColumnSortMode.NotSortable
            dgColumna.ReadOnly = True
            dgColumna.Width = 56

			dgColumna = DataGridView_1.Columns.Item(5)
			dgColumna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			dgColumna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgColumna.SortMode = DataGridViewColumnSortMode.NotSortable
            dgColumna.ReadOnly = True
            dgColumna.Width = 56

			agregarEstiloGrid_Titulos(Grid)

		End If

	End Sub

    ''' <summary>
    ''' Substring(0, 5) needs the interpretation label to have at least five characters.
    ''' </summary>
    Private Sub agregarEstiloGrid_Titulos(ByVal Grid As DataGridView)

        Dim miTag As String = Grid.Tag.ToString

        If miTag = DataGridView_1.Tag.ToString Then
            DataGridView_1.Columns.Item(0).HeaderText = funGene.funExtensiones.ToUpperFirst(funSLUG.funDeclara.APLI_SLUG_ITEM_INTERPRETA).Substring(0, 5)
            DataGridView_1.Columns.Item(1).HeaderText = funGene.funExtensiones.ToUpperFirst(funGene.funDeclara.APLI_GENE_ITEM_METODO)
            DataGridView_1.Columns.Item(2).HeaderText = "T (m²/s)"
            DataGridView_1.Columns.Item(3).HeaderText = "S"
            DataGridView_1.Columns.Item(4).HeaderText = "K (m/s)"
            DataGridView_1.Columns.Item(5).HeaderText = "Le (m)"
        End If

    End Sub

    ''' <summary>
    ''' Shows the test's end date in the picker's own format. The interval argument is not read
    ''' here.
    ''' </summary>
    Public Sub cambiaDuracion(ByVal elLapso As DateInterval)

        lblDatos_12.Text = VB.Format(eseEnsayo.FechaFin, "dd/MM/yyyy HH:mm")

    End Sub

    ''' <summary>
    ''' Refreshes the read-only H0 box from the test's current H0.
    ''' </summary>
    Public Sub cambiaH0()

        txtDatos_23.Text = eseEnsayo.H0.ToString

    End Sub

    ''' <summary>
    ''' Finds rows by matching Item against the item's IDE and rewrites the method and values inside
    ''' BeginEdit/EndEdit, so each row changes as one edit. Columns the new method does not write
    ''' keep their earlier values.
    ''' </summary>
    Public Sub cambiaItemLista(ByVal eseItem As funSLUG.clsInterpretaSlug)

        Dim miRow As DataRow

        For i As Integer = 0 To miTabla.Rows.Count - 1
            miRow = miTabla.Rows(i)
            If CInt(miRow.Item("Item")) = eseItem.IDE Then
                miRow.BeginEdit()
                miRow("Modo") = funSLUG.funDeclara.EnumToString(eseItem.MODO)
                If eseItem.MODO = funSLUG.funDeclara.metodo_interpreta.Cooper Then
                    miRow("T") = funGene.funCadenas.fFormatoLimitado(eseItem.nTT, 3, True)
                    miRow("S") = funGene.funCadenas.fFormatoLimitado(eseItem.nSS, 3, True)
                Else
                    miRow("K") = funGene.funCadenas.fFormatoLimitado(eseItem.nKK, 3, True)
                    If eseItem.MODO = funSLUG.funDeclara.metodo_interpreta.AltaConduc Then miRow("Le") = funGene.funCadenas.fFormatoLimitado(eseItem.LE, 3, True)
                End If
                miRow.EndEdit()
            End If
        Next

    End Sub

    ''' <summary>
    ''' nIDE is an Item number. dv_1.Find searches the sort key Item and returns -1 when it is
    ''' absent, which fails the range check and selects nothing. On a match, the row is selected,
    ''' its method cell becomes current and ActualItem is raised with LasInterpretaciones(Item - 1).
    ''' nIndex stays 0 for any grid other than DataGridView_1.
    ''' </summary>
    Private Sub cambiaLinea(ByVal miGrid As DataGridView, ByVal nIDE As Integer)

        Dim nIndex As Integer
        Dim nItem As Integer
        Dim eseItem As funSLUG.clsInterpretaSlug


        If miGrid Is DataGridView_1 Then nIndex = dv_1.Find(nIDE)
        If funGene.funMates.InterCerrado(0, nIndex, miGrid.Rows.Count - 1) Then
            miGrid.Select()
            miGrid.Rows(nIndex).Selected = True
            miGrid.CurrentCell = miGrid.Rows(nIndex).Cells(1)
            nItem = CInt(miGrid.Rows.Item(nIndex).Cells(0).Value)
            eseItem = eseEnsayo.LasInterpretaciones.Item(nItem - 1)
            If eseItem IsNot Nothing Then RaiseEvent ActualItem(eseItem)
        End If

    End Sub

    ''' <summary>
    ''' Gives the grid full-row single selection and fixed header and row heights, with alternating
    ''' row colours.
    ''' </summary>
    Private Sub marcaTendencia(ByVal oGrid As DataGridView)

        With oGrid
            .Font = Me.Font
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .ColumnHeadersHeight = 40
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .RowHeadersWidth = 30
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .AllowUserToResizeRows = False
            .AllowUserToOrderColumns = False

            'Estilo del RowTemplate
            .RowTemplate.Resizable = DataGridViewTriState.False
            .RowTemplate.Height = 20

            'Estilo con seleccion de filas
            .RowsDefaultCellStyle.SelectionBackColor = funDeclara.oColorSelSi
            .RowsDefaultCellStyle.SelectionForeColor = Color.Black
			.RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
			.AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(255, 236, 255, 221)

		End With

	End Sub

    ''' <summary>
    ''' nIndex is the action number taken from a button name: 11 adds, 13 views, 14 removes and 21
    ''' removes all. nLastFil tracks the row count after the action, and nDestino is the row
    ''' activated at the end.
    ''' </summary>
    Public Sub mnuPop(ByVal nIndex As Integer) Implements funGene.funDeclara.IFormuPop.mnuPop

		Dim nLastFil As Integer = DataGridView_1.Rows.Count
		' CurrentCell is read only when it exists. An empty grid, or under Mono a grid filled while
		' hidden and not yet clicked, yields 0.
		Dim bHayCelda As Boolean = nLastFil > 0 AndAlso DataGridView_1.CurrentCell IsNot Nothing
		Dim nCurrFil As Integer = If(bHayCelda, DataGridView_1.CurrentCell.RowIndex, 0)
		Dim nDestino As Integer = If(bHayCelda, DataGridView_1.CurrentCell.RowIndex, 0)
		Dim nCol As Integer = 1

		Dim eseItem As funSLUG.clsInterpretaSlug

		Select Case nIndex
			Case 11 'Nueva interpretacion
				' nuevoItem returns the new item's number, so subtracting one gives its row. For
				' example, a third item returns 3 and row 2 is activated.
				nDestino = nuevoItem(True) - 1
				nLastFil += 1
                bHayCambios = True
			Case 13 'Ver interpretacion
				' When numItem returns -1, this becomes -2, which lies outside the list range, so
				' no VerItem is raised.
				nCurrFil = numItem() - 1
				If funGene.funMates.InterCerrado(0, nCurrFil, eseEnsayo.LasInterpretaciones.Count - 1) Then
					eseItem = eseEnsayo.LasInterpretaciones.Item(nCurrFil)
					RaiseEvent VerItem(eseItem)
				End If
			Case 14 'Quitar interpretacion
				If quitaItem(nCurrFil) Then
					' The destination becomes the row before the removed one, matching the
					' selection quitaItem made.
					nDestino = nCurrFil - 1
					nLastFil -= 1
					bHayCambios = True
				End If
			Case 21 'Quitar todos
                ' Both the test's list and the table are emptied before QuitarTodos is raised.
                eseEnsayo.LasInterpretaciones.Clear()
                miTabla.Rows.Clear()
				RaiseEvent QuitarTodos()
				nLastFil = 0
                bHayCambios = True
        End Select

        ' The list never stays empty. After the last item is removed, or all of them, a new item
        ' is added with bVerItem False, so "remove all" leaves one item numbered 1.
        If nLastFil = 0 Then 'Que hacer si no hay ningun registro
            nDestino = nuevoItem(False) - 1
            nLastFil += 1
            cambiaLinea(DataGridView_1, nIndex)
        End If

        braraZo.funParaDataGridView.activaCelda(DataGridView_1, nDestino, nCol)

    End Sub

    ''' <summary>
    ''' Acts only when bMeMeto is set. Type None keeps the combo open and the toolbar disabled, and
    ''' any other type locks the combo and enables the toolbar. NivelVar shows the measurements link
    ''' and disables the rate box.
    ''' </summary>
    Private Sub cmbDatos_1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDatos_1.SelectedIndexChanged
		Dim miItem As funGene.funDeclara.vTipoDuplo

        If bMeMeto Then
            miItem = cmbDatos_1.SelectedItem
            eseEnsayo.TipoEnsayo = miItem.nIDE

            ToolStrip1.Enabled = (eseEnsayo.TipoEnsayo <> funSLUG.funDeclara.tipo_ensayo.None)
            cmbDatos_1.Enabled = (eseEnsayo.TipoEnsayo = funSLUG.funDeclara.tipo_ensayo.None)
            lblIndice_7.Visible = (eseEnsayo.TipoEnsayo = funSLUG.funDeclara.tipo_ensayo.NivelVar)
            txtDatos_22.Enabled = (eseEnsayo.TipoEnsayo <> funSLUG.funDeclara.tipo_ensayo.NivelVar)

            RaiseEvent CambiaTipoEnsayo()

			bHayCambios = bHayCambios OrElse bMeMeto
		End If

	End Sub

	''' <summary>
	''' Each toolbar button's name carries the action number that getIndex reads and mnuPop
	''' dispatches on.
	''' </summary>
	Private Sub cmdBoton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBoton_11.Click, _
		cmdBoton_12.Click, _
		cmdBoton_14.Click, _
		cmdBoton_21.Click

		Dim eBoton As ToolStripButton = sender
		Dim nIndex As Integer = funGene.funMisce.getIndex(eBoton.Name)

		mnuPop(nIndex)

    End Sub

    Private Sub DataGridView_1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_1.CellContentClick
    End Sub

    Private Sub DataGridView_1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_1.CellDoubleClick
        mnuPop(13) 'Ver ITEM
    End Sub

    ''' <summary>
    ''' Header cells (row -1) are drawn by pintaCabecera. Cells with no value are left to the
    ''' default painting.
    ''' </summary>
    Private Sub DataGridView_1_CellPainting(sender As Object, e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView_1.CellPainting
        If e.Value Is Nothing Then Exit Sub
        If e.RowIndex = -1 Then e = braraZo.funParaDataGridView.pintaCabecera(e, Me.Font)
    End Sub

    ''' <summary>
    ''' Stores each chosen start and refreshes the end label. The flag is set only when bMeMeto is
    ''' True, so the clamping in meteDatos does not count as an edit.
    ''' </summary>
    Private Sub DateTimePicker_1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker_1.ValueChanged

        If eseEnsayo Is Nothing Then Exit Sub

        eseEnsayo.FechaInicio = DateTimePicker_1.Value
        cambiaDuracion(DateInterval.Second)
        bHayCambios = bHayCambios Or bMeMeto

    End Sub

    ''' <summary>
    ''' When the form loses activation, it clears the grid selection and reports pending changes
    ''' through HeCambiado. validar then reorders the interval ends.
    ''' </summary>
    Private Sub frmDatos_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate

        DataGridView_1.ClearSelection()
        If bHayCambios Then
            RaiseEvent HeCambiado(Me)
        End If
        validar()

    End Sub

    ''' <summary>
    ''' While bCerrarForm is False every close is cancelled. A close by the user hides the form
    ''' instead, so it can be shown again with its contents.
    ''' </summary>
    Private Sub frmDatos_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        e.Cancel = Not bCerrarForm
        If Not bCerrarForm Then
            Select Case e.CloseReason
                Case CloseReason.UserClosing
                    Me.Hide()
            End Select
        End If

    End Sub

    ''' <summary>
    ''' cambiaIdioma runs before iniFormu, so the grid is not yet bound then, and
    ''' agregarEstiloDataGrid sets its headers once it is. The H0 box is read-only and has no
    ''' LostFocus handler; for constant head it follows H.
    ''' </summary>
    Private Sub frmDatos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Size = New System.Drawing.Size(450, 460)
        Me.Location = LocaPorDefecto

        txtDatos_26.Visible = False
        lblRotulo_26.Visible = False
        lblUnis_26.Visible = False
        txtDatos_23.ReadOnly = True
        txtDatos_23.BackColor = SystemColors.Info

        cambiaIdioma()
        cmdBoton_12.Visible = False

        DateTimePicker_1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        DateTimePicker_1.CustomFormat = "dd/MM/yyyy HH:mm"

        iniFormu()

    End Sub

    ''' <summary>
    ''' The table group takes the height left below the title panel and data group. For example, a
    ''' form 460 high with panels of 40 and 300 leaves 116.
    ''' </summary>
    Private Sub frmDatos_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        grpTabla.Height = Me.Height - (panTitulo.Height + grpDatos.Height + 4)
    End Sub

    Private Sub lblIndice_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblIndice_1.Click, _
        lblIndice_3.Click
    End Sub

    Private Sub lblIndice_MouseClick(sender As Object, e As MouseEventArgs) Handles lblIndice_1.MouseClick, _
        lblIndice_3.MouseClick, _
        lblIndice_7.MouseClick
        'Pulsando en el formulario Padre (la flechita azul...)

        Dim miLabel As Label = sender
        ' The number in the label name selects the action. Labels 1 and 3 map to tab (n + 1) \ 2,
        ' that is 1 and 2, while label 7 raises VerMedidas. Only the left button acts.
        Dim miTag As Integer = funGene.funMisce.getIndex(miLabel.Name)
        Dim nPesta As Integer
        If e.Button = MouseButtons.Left Then
            If miTag = 7 Then
                RaiseEvent VerMedidas(eseEnsayo)
            Else
                nPesta = (miTag + 1) \ 2
                RaiseEvent CambiaPesta(nPesta)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hover colour for the clickable labels, which is undone on MouseLeave.
    ''' </summary>
    Private Sub lblIndice_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblIndice_1.MouseEnter, _
        lblIndice_3.MouseEnter, _
        lblIndice_7.MouseEnter
        Dim miLabel As Label = sender
        miLabel.ForeColor = Color.YellowGreen
    End Sub

    Private Sub lblIndice_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblIndice_1.MouseLeave, _
        lblIndice_3.MouseLeave, _
        lblIndice_7.MouseLeave
        Dim miLabel As Label = sender
        miLabel.ForeColor = Color.DarkBlue
    End Sub

    Private Sub NumericUpDown_GotFocus(sender As Object, e As EventArgs) Handles NumericUpDown_1.GotFocus
        Dim miControl As NumericUpDown = sender
        miControl.BackColor = funDeclara.oColorSelSi
    End Sub

    Private Sub NumericUpDown_LostFocus(sender As Object, e As EventArgs) Handles NumericUpDown_1.LostFocus
        Dim miControl As NumericUpDown = sender
        miControl.BackColor = funDeclara.oColorSelNo
    End Sub

	''' <summary>
	''' Only a value that differs from the stored NUEMP is written. Edits count as changes only once
	''' bMeMeto is True.
	''' </summary>
	Private Sub NumericUpDown_ValueChanged(sender As System.Object, e As System.EventArgs) Handles NumericUpDown_1.ValueChanged
        If eseEnsayo Is Nothing Then Exit Sub
		Dim nNUEMP As Integer = Convert.ToInt32(NumericUpDown_1.Value)
        If nNUEMP = eseEnsayo.NUEMP Then Exit Sub
        eseEnsayo.NUEMP = nNUEMP
        bHayCambios = bHayCambios Or bMeMeto
    End Sub

    ''' <summary>
    ''' Switching options raises CheckedChanged on both buttons, and each call stores the same rb_1
    ''' state.
    ''' </summary>
    Private Sub rb_CheckedChanged(sender As Object, e As EventArgs) Handles rb_1.CheckedChanged, rb_2.CheckedChanged
        If Not bMeMeto Or eseEnsayo Is Nothing Then Exit Sub
        eseEnsayo.bSoyLibre = rb_1.Checked
        bHayCambios = bHayCambios OrElse bMeMeto
    End Sub

    ''' <summary>
    ''' The text is recorded at focus only after loading. LostFocus and TextChanged compare against
    ''' it.
    ''' </summary>
    Private Sub txtDatos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_10.GotFocus, _
      txtDatos_14.GotFocus, _
        txtDatos_15.GotFocus, txtDatos_16.GotFocus, txtDatos_17.GotFocus, txtDatos_18.GotFocus, txtDatos_19.GotFocus, txtDatos_20.GotFocus, _
        txtDatos_22.GotFocus, txtDatos_24.GotFocus, txtDatos_25.GotFocus, txtDatos_26.GotFocus

        Dim miControl As TextBox = sender
        miControl.BackColor = funDeclara.oColorSelSi
        If bMeMeto Then sTexto = miControl.Text

    End Sub

    ''' <summary>
    ''' Codes below 32 (control keys) skip filtering. Enter (13) is then swallowed and sent on as
    ''' Tab, so Return moves to the next field. Fields 14–19 and 24–26 accept a minus sign, while 22
    ''' and 23 accept only unsigned decimals.
    ''' </summary>
    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtDatos_10.KeyPress, _
        txtDatos_14.KeyPress, txtDatos_15.KeyPress, txtDatos_16.KeyPress, txtDatos_17.KeyPress, _
        txtDatos_18.KeyPress, txtDatos_19.KeyPress, txtDatos_20.KeyPress, _
        txtDatos_22.KeyPress, txtDatos_23.KeyPress, txtDatos_24.KeyPress, txtDatos_25.KeyPress, txtDatos_26.KeyPress

        Dim miControl As TextBox = sender
        Dim nItem As Integer = funGene.funMisce.getIndex(miControl.Name)
        Dim KeyAscii As Integer = AscW(e.KeyChar)

        If KeyAscii >= 32 Then 'Las teclas de control pasan
            Select Case nItem
                Case 14, 15, 16, 17, 18, 19, 24, 25, 26
                    e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal_menos, "")
                Case 22
                    e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal, "")
                Case 23
                    e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal, "")
            End Select
        End If

        If KeyAscii = Keys.Enter Then 'Que avance al pulsar RETURN
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    ''' <summary>
    ''' The text first passes through controlValorCampo with Orden and the field number. It is
    ''' written to the test only when it differs from the focus snapshot, so a box left unchanged
    ''' writes nothing.
    ''' </summary>
    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_10.LostFocus, _
        txtDatos_14.LostFocus, _
        txtDatos_15.LostFocus, txtDatos_16.LostFocus, txtDatos_17.LostFocus, txtDatos_18.LostFocus, txtDatos_19.LostFocus, txtDatos_20.LostFocus, _
        txtDatos_22.LostFocus, txtDatos_24.LostFocus, txtDatos_25.LostFocus, txtDatos_26.LostFocus

        Dim miControl As TextBox = sender
        Dim nItem As Integer = funGene.funMisce.getIndex(miControl.Name)
        miControl.Text = funSLUG.funSlug.controlValorCampo(Orden, nItem, miControl.Text)
        miControl.BackColor = funDeclara.oColorSelNo

        If bMeMeto And eseProyecto IsNot Nothing Then
            If sTexto <> miControl.Text Then
                Select Case nItem
                    Case 10
                        eseEnsayo.Nombre = miControl.Text
                        RaiseEvent CambiaNombre()
                    Case 14
                        eseEnsayo.H = funGene.funExtensiones.ToNumber(miControl.Text)
                        ' For constant head, H0 follows H into both the test and the read-only H0
                        ' box.
                        If eseEnsayo.TipoEnsayo = funSLUG.funDeclara.tipo_ensayo.NivelCte Then
                            eseEnsayo.H0 = eseEnsayo.H
                            txtDatos_23.Text = miControl.Text
                        End If
                    Case 15
                        eseEnsayo.nIniTramo = funGene.funExtensiones.ToNumber(miControl.Text)
                    Case 16
                        eseEnsayo.nFinTramo = funGene.funExtensiones.ToNumber(miControl.Text)
                    Case 17
                        eseEnsayo.RC = funGene.funExtensiones.ToNumber(miControl.Text)
                    Case 18
                        eseEnsayo.RW = funGene.funExtensiones.ToNumber(miControl.Text)
                    Case 19
                        eseEnsayo.LI = funGene.funExtensiones.ToNumber(miControl.Text)
                    Case 20
                        eseEnsayo.sObserva = miControl.Text
                    Case 22
                        eseEnsayo.QQ = funGene.funExtensiones.ToNumber(miControl.Text)
                    Case 23
                        eseEnsayo.H0 = funGene.funExtensiones.ToNumber(miControl.Text)
                    Case 24
                        eseEnsayo.LW = funGene.funExtensiones.ToNumber(miControl.Text)
                    Case 25
                        eseEnsayo.NivelIni = funGene.funExtensiones.ToNumber(miControl.Text)
                        ' CambiaNivel lets listeners react to a new initial level.
                        RaiseEvent CambiaNivel(eseEnsayo)
                    Case 26
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Marks a change as soon as the typed text differs from the focus snapshot. The value itself
    ''' is stored on LostFocus.
    ''' </summary>
    Private Sub txtDatos_TextChanged(sender As Object, e As EventArgs) Handles txtDatos_18.TextChanged, _
        txtDatos_20.TextChanged, _
        txtDatos_19.TextChanged, txtDatos_22.TextChanged, txtDatos_17.TextChanged, txtDatos_16.TextChanged, _
        txtDatos_15.TextChanged, txtDatos_14.TextChanged, txtDatos_10.TextChanged, txtDatos_25.TextChanged, txtDatos_24.TextChanged, txtDatos_26.TextChanged

        Dim miControl As TextBox

        If bMeMeto And eseProyecto IsNot Nothing Then
            miControl = sender
            If sTexto <> miControl.Text Then
                bHayCambios = bHayCambios Or bMeMeto
            End If
        End If
    End Sub

    ''' <summary>
    ''' Panel hijo de la ventana principal (miPapa), en la posición miOrden y situado en andeAndo.
    ''' </summary>
    Public Sub New(ByVal miPapa As Form, ByVal miOrden As Integer, ByVal andeAndo As System.Drawing.Point)
        InitializeComponent()
        ' Makes the form an MDI child of miPapa. Index and Orden start equal, and the Load handler
        ' uses andeAndo as its location.
        MdiParent = miPapa
        nIndice = miOrden
        nOrden = miOrden
        pAquiEstoy = andeAndo
    End Sub

End Class

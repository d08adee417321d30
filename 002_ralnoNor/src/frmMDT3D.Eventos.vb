' Event handlers for the 3D model form: they prepare the layout, hand project file actions to the
' shared ElProyecto3D object, and feed the user's choices into that object. Loading sizes the
' form, hides the optional group boxes and stacks them in one place, then creates the project with
' the current directory as its zone. The page-one handlers pick the zone folder and the output
' file, rebuild the profile list from disk, switch panels by operation, filter the active layer by
' lithology and clamp the coordinate boxes into the project rectangle. Most handlers set
' HayCambios and end with DaButi to refresh the controls.
Imports funGene
Imports funGene.funGene
Imports funGene.funMisce
Imports funGene.funCadenas
Imports funGene.funExtensiones
Imports funGene.funMates
Imports funGene.funGrids
Imports funGene.funConexiones
Imports funGene.funDeclara
Imports funGene.funWinForms
Imports funGene.funDatos
Imports funGene.funValidaTeclas
Imports funHidro.funHidro
Imports funHidro.funCGlobales
Imports brimeTec
Imports brimeTec.funCapas

Imports funGDI.funGDIPlus
Imports funGDI.funcionesMatrix
Imports braraZo
Imports braraZo.funVarios

Imports System
Imports System.IO
Imports System.Math
Imports System.Windows.Forms

Partial Public Class frmMDT3D
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handler signature that receives a changed clsGeoRectangulo.
    ''' </summary>
    Public Delegate Sub CambioEnTablaEventHandler(ByVal eseEle As clsGeoRectangulo)
    ''' <summary>
    ''' Handler signature that receives a shape layer together with a directory string.
    ''' </summary>
    Public Delegate Sub TengoUnSapoEventHandler(ByVal esaCapa As brimeTec.clsCapaShape, ByVal eseDir As String)


#Region "Procedimientos al (des)cargar el formulario y generales"
    ''' <summary>
    ''' Al cargar el formulario
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMDT3D_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Scales a 300 x 420 design size by the current autoscale font size against a 6 x 13 base;
        ' with Width 7 and Height 15 it gives 350 x 485 (420*15/13 = 484.6, rounded by CInt).
        Me.Size = New Size(CInt(300 * CurrentAutoScaleDimensions.Width / 6), CInt(420 * CurrentAutoScaleDimensions.Height / 13))

        Me.cmdPrint_1.Visible = False
        Me.picEstado_2.Visible = False
        Me.txtDatos_0.ReadOnly = True
        Me.Button9.Visible = False
        Me.chkVisu_1.Checked = True
        Me.chkVisu_2.Checked = True

        ' All option panels start hidden and are shown one at a time by
        ' ComboBox_1_SelectedIndexChanged.
        Me.GroupBox3.Visible = False
        Me.GroupBox4.Visible = False
        Me.GroupBox5.Visible = False
        Me.GroupBox7.Visible = False

        ' GroupBox3 sits 100 pixels below GroupBox4, while GroupBox5 and GroupBox7 share
        ' GroupBox4's position, so the panels for each operation overlap in one place.
        Me.GroupBox3.Location = New Point(Me.GroupBox4.Left, Me.GroupBox4.Top + 100)
        Me.GroupBox5.Location = Me.GroupBox4.Location
        Me.GroupBox7.Location = Me.GroupBox4.Location

        ' The project exists and has a zone directory before iniFormu and DaButi run.
        ElProyecto3D = New clsProyectoGenera3D
        ElProyecto3D.oDirZona = dirActual()

        iniFormu()

        ' The grid handlers call cambiaLinea only while bMeMeto is True, so grid events raised
        ' before this point during setup do nothing.
        bMeMeto = True
        DaButi()

    End Sub
    ''' <summary>
    ''' Al cerrar el formulario, antes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMDT3D_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is cancelled whenever the project reports it cannot close yet.
        If Not ElProyecto3D.sePuedeCerrar Then e.Cancel = True
    End Sub

#End Region

#Region "Lo que ejecutamos al salir"
    Private Sub mnuArcFin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArcFin.Click
        Me.Close()
    End Sub
#End Region

#Region "Procedimientos de proyecto y proyectoComo"

    Private Sub mnuArcAbr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArcNue.Click, mnuArcAbr.Click
        ' New and Open share this handler; bAbre is True only for the Open item, and the form
        ' reloads only when abrirProyecto returns True.
        Dim bAbre As Boolean = (sender Is Me.mnuArcAbr)

        If ElProyecto3D.abrirProyecto(bAbre) Then cargaProyecto()
    End Sub


    Private Sub mnuArcGua_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArcGua.Click
        ElProyecto3D.guardaProyecto()
    End Sub

    Private Sub mnuArcCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArcCom.Click
        ElProyecto3D.guardaProyectoComo()
    End Sub


#End Region

#Region "Procedimientos de la página 1"

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar_0.Click, cmdBuscar_1.Click
        Dim oBoton As Button = sender
        ' The number taken from the button's name selects the branch: 0 is the zone folder, 1 is
        ' the output file.
        Dim nBoton As Integer = getIndex(oBoton.Name)
        Dim dr As System.Windows.Forms.DialogResult
        Dim sDir As String = ""

        Select Case nBoton
            Case 0
                '"Selecciona el directorio de la zona..."
                sDir = ElProyecto3D.oDirZona

                'Voy a elegir un directorio y le paso en el
                Dim fdBus As New System.Windows.Forms.FolderBrowserDialog()

                With fdBus
                    .SelectedPath = sDir
                    dr = .ShowDialog()

                    ' A cancelled dialog, any other non-OK result or an empty path leaves the zone
                    ' unchanged and skips DaButi.
                    If dr = Windows.Forms.DialogResult.Cancel Then Exit Sub
                    If dr <> Windows.Forms.DialogResult.OK Or .SelectedPath = "" Then Exit Sub

                    sDir = .SelectedPath
                    ' The trailing backslash lets later code append "Archivos" or "Perfiles"
                    ' directly; for example C:\Zona becomes C:\Zona\.
                    If sDir.Substring(sDir.Length - 1, 1) <> "\" Then sDir += "\"

                End With

                ElProyecto3D.oDirZona = sDir
                ' AndAlso skips cargaTabla_2 when cargaLista_1 fails. The path is shown only when
                ' both succeed, but the new zone is kept and marked as changed either way.
                If cargaLista_1() AndAlso cargaTabla_2() Then
                    Me.txtBuscar_0.Text = ElProyecto3D.oDirZona
                Else
                    Me.txtBuscar_0.Text = ""
                End If
                ElProyecto3D.HayCambios = True

            Case 1 'El archivo con los contactos
                ' Operation 0 asks for an Access .mdb contacts file; every other operation asks
                ' for a .shp bodies file, proposed as Cuerpos.shp under Archivos.
                If nOperacion = 0 Then
                    Dim sFilter As String = "Access (*.mdb)|*.mdb"
                    Dim oArchi As New clsArchivo(ElProyecto3D.oDirZona + "Archivos\*.mdb", "", "", "")

                    ' Only the first file returned by buscaArchivo is used.
                    oArchi = buscaArchivo(False, oArchi, "Fichero para salida de resultados...", sFilter, 1, False)(0)
                    ' The choice is stored only if the name is not empty and the extension is mdb
                    ' in any letter case.
                    If oArchi.NombreCompleto <> "" And oArchi.ExtensionArchivo.ToLower = "mdb" Then
                        ElProyecto3D.ArchiContactos = oArchi.NombreCompleto
                        Me.txtBuscar_1.Text = oArchi.NombreCompleto
                        ElProyecto3D.HayCambios = True
                    End If
                Else
                    Dim sFilter As String = "ESRI Shapefiles (*.shp)|*.shp"
                    Dim oArchi As New clsArchivo(ElProyecto3D.oDirZona + "Archivos\Cuerpos.shp", "", "", "")

                    oArchi = buscaArchivo(False, oArchi, "Fichero ShapeFile destino...", sFilter, 1, False)(0)
                    ' In this branch the check uses the bare file name rather than the full path,
                    ' and the extension must be shp.
                    If oArchi.NombreArchivo <> "" And oArchi.ExtensionArchivo.ToLower = "shp" Then
                        ElProyecto3D.ArchiCuerpos = oArchi.NombreCompleto
                        Me.txtBuscar_1.Text = oArchi.NombreCompleto
                        ElProyecto3D.HayCambios = True
                    End If
                End If
        End Select


        ' Every path reaches DaButi except the early exits from the folder dialog.
        DaButi()

    End Sub

    Private Sub cmdPrint_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint_1.Click
        imprimeTabla(Me.ctlDataGrid_1)
    End Sub

    Private Sub cmdRefres_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefres_2.Click
        cargaTabla_2()
        DaButi()
    End Sub

    Private Sub cmdRefresL_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresL_1.Click
        Dim arGrupos As New ArrayList
        Dim bNuevo As Boolean
        Dim otraCapa As clsPerfil
        Dim miGrupo As Color

        ' The list is cleared first, so a missing zone or a missing Archivos or Perfiles folder
        ' leaves it empty.
        Me.Lista_1.Items.Clear()

        If ElProyecto3D.oDirZona = "" Then Exit Sub

        Dim sDir As String = ElProyecto3D.oDirZona + "Archivos"
        If buscaDir(sDir, FileAttribute.Directory) = "" Then Exit Sub
        sDir = ElProyecto3D.oDirZona + "Perfiles"
        If buscaDir(sDir, FileAttribute.Directory) = "" Then Exit Sub

        If sDir.Substring(sDir.Length - 1, 1) <> "\" Then sDir += "\"

        'Obtenemos los ***.shp del proyecto
        Dim sArchis() As String = IO.Directory.GetFiles(sDir, "*.shp")
        Dim sArchi As String
        Dim oArchi As clsArchivo
        ' Lista_1 allows a single checked, single selected item, and items are not checked by
        ' clicking.
        Me.Lista_1.CheckOnClick = False
        Me.Lista_1.SelectionMode = SelectionMode.One
        Me.Lista_1.CheckOnlyOne = True

        Me.Lista_1.BeginUpdate()

        For Each sArchi In sArchis
            oArchi = New clsArchivo(sArchi, "", "", "")
            bNuevo = True

            ' Existing profiles are matched by file name plus extension. A matched profile is dark
            ' blue if it already has an MDB file and dark red if not.
            For Each otraCapa In ElProyecto3D.misPerfiles
                If otraCapa.ArchiSHP.NombreArchivoExtension = oArchi.NombreArchivoExtension Then
                    'está repe
                    If otraCapa.ArchiMDB.NombreArchivoExtension <> "" Then
                        miGrupo = Color.DarkBlue
                    Else
                        miGrupo = Color.DarkRed
                    End If

                    Me.Lista_1.Add(New vTipoDuploObjeto(otraCapa, oArchi.NombreArchivoExtension), miGrupo)
                    bNuevo = False
                    ' Only clones of the matched profiles are collected for the new profile set.
                    arGrupos.Add(otraCapa.clonaClase)
                    Exit For
                End If
            Next

            ' A .shp file with no matching profile gets a fresh clsPerfil that appears in the list
            ' only and is not added to arGrupos.
            If bNuevo Then
                otraCapa = New clsPerfil
                otraCapa.ArchiSHP = oArchi
                Me.Lista_1.Add(New vTipoDuploObjeto(otraCapa, oArchi.NombreArchivoExtension), Color.DarkRed)

                otraCapa = Nothing
            End If
            oArchi = Nothing
        Next

        Me.Lista_1.EndUpdate()
        ' Replacing misPerfiles with arGrupos drops any profile whose .shp file is no longer in
        ' Perfiles.
        ElProyecto3D.misPerfiles.Clear()
        ElProyecto3D.misPerfiles = arGrupos
    End Sub

    Private Sub ComboBox_1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_1.SelectedIndexChanged
        Dim miPani As Panel
        nOperacion = Me.ComboBox_1.SelectedIndex

        ' Only the panel for the chosen index is shown; an index outside 0 to 2 hides all three.
        Me.GroupBox4.Visible = nOperacion = 0
        Me.GroupBox5.Visible = nOperacion = 1
        Me.GroupBox7.Visible = nOperacion = 2

        Select Case nOperacion

            Case 0
                miPani = Me.picEstado_1

            Case 1
                miPani = Me.picEstado_2

            Case 2
                miPani = Me.picEstado_3

            Case Else
                miPani = Me.picEstado_1

        End Select

        ' The status panel shows the ok gear when aEstado is True for this operation and the
        ' delete gear otherwise.
        If aEstado(nOperacion) Then
            miPani.BackgroundImage = My.Resources.gear_ok
        Else
            miPani.BackgroundImage = My.Resources.gear_delete
        End If

    End Sub

    Private Sub Lista_2_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lista_2.MouseDoubleClick
        If _miVista Is Nothing Then Exit Sub
        If Me.Lista_2.Items.Count <= 0 Then Exit Sub
        ' The handler acts only when a view exists, the list has items, and oQueCuerpos is the
        ' view's active layer and implements IConElementos.
        If oQueCuerpos Is Nothing OrElse Not oQueCuerpos Is _miVista.capaActiva OrElse Not TypeOf oQueCuerpos Is IConElementos Then Exit Sub

        'Me voy a muver cambiando el filtro de la capa
        Dim nLito As Integer
        Dim sFiltro As String
        Dim miDupla As vTipoDuplo = CType(Me.Lista_2.SelectedItem, vTipoDuplo)

        nLito = miDupla.nIDE
        ' A selected item with nIDE 3 gives the filter "LITO = 3".
        sFiltro = "LITO = " + nLito.ToString

        'Vamos a cambiar el filtro. Además, hay que refrescar la vista
        oQueCuerpos.FiltroSeleccion = sFiltro
        ' The view is redrawn so the new filter shows at once.
        _miVista.RefrescaEstaVista(True, True)

    End Sub

    Private Sub NumericUpDown_1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown_1.LostFocus
        ' Losing focus marks the project as changed even if the value stayed the same.
        ElProyecto3D.HayCambios = True
    End Sub

#End Region

#Region "Procedimientos de la DataGrid"

    ''' <summary>
    ''' Evento. Uno de nuestros datos ha cambiado
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="numFil"></param>
    ''' <param name="numCol"></param>
    ''' <param name="sTexto"></param>
    ''' <remarks></remarks>
    Private Sub ctlDataGrid_1_CambioEnTexto(ByVal sender As System.Windows.Forms.Control, ByVal numFil As Integer, ByVal numCol As Integer, ByVal sTexto As String) Handles ctlDataGrid_1.CambioEnTexto
        ' Any cell edit re-evaluates which buttons are enabled.
        DaButi()
    End Sub

    Private Sub ctlDataGrid_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlDataGrid_1.Click
    End Sub

    Private Sub ctlDataGrid_1_ClickEnColumna(ByVal sender As System.Windows.Forms.Control, ByVal Columna As braraZo.ctlDataGridTextBoxColumn, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ctlDataGrid_1.ClickEnColumna

    End Sub

    Private Sub ctlDataGrid_1_ClickEnFila(ByVal sender As System.Windows.Forms.Control, ByVal Fila As System.Data.DataRow, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ctlDataGrid_1.ClickEnFila
        Try
            ' Any exception from cambiaLinea is caught and ignored, so a click on a row never
            ' raises.
            If bMeMeto Then Call cambiaLinea(ctlDataGrid_1.CurrentRowIndex)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ctlDataGrid_1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlDataGrid_1.CurrentCellChanged
        Try
            If bMeMeto Then Call cambiaLinea(ctlDataGrid_1.CurrentRowIndex)
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Textos"
    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_22.KeyPress, txtDatos_21.KeyPress, txtDatos_12.KeyPress, txtDatos_11.KeyPress
        ' Only numeric keys get through; the arguments returned by limitaTeclas replace e.
        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros, "")
    End Sub

    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_22.LostFocus, txtDatos_21.LostFocus, txtDatos_12.LostFocus, txtDatos_11.LostFocus
        Dim oBoton As TextBox = sender
        Dim nBoton As Integer = getIndex(oBoton.Name)
        Dim dResul As Single

        ' An empty box leaves the rectangle unchanged, though DaButi still runs.
        If oBoton.Text <> "" Then

            dResul = ToNumber(oBoton.Text)

            ' Odd indexes (11, 21) are X values clamped to 100000..999999, and even indexes (12,
            ' 22) are Y values clamped to 1000000..9999999. For example, 50000 in txtDatos_11
            ' becomes 100000, and 12345678 in txtDatos_22 becomes 9999999.
            If nBoton Mod 2 = 1 Then
                dResul = fMax(100000.0F, fMin(dResul, 999999.0F))
            Else
                dResul = fMax(1000000.0F, fMin(dResul, 9999999.0F))
            End If

            ' The box is rewritten with the clamped value so it matches what is stored.
            oBoton.Text = dResul.ToString

            ' Indexes 11 and 12 set the maximum corner of miRect, and 21 and 22 set the minimum
            ' corner.
            Select Case nBoton
                Case 11
                    ElProyecto3D.miRect.xMax = dResul
                Case 12
                    ElProyecto3D.miRect.yMax = dResul
                Case 21
                    ElProyecto3D.miRect.xMin = dResul
                Case 22
                    ElProyecto3D.miRect.yMin = dResul
            End Select
            ElProyecto3D.HayCambios = True

        End If

        DaButi()

    End Sub

#End Region

End Class

' Builds and maintains the controls of a chart window that shows several data series with a
' legend, menus and a panel of interpretation parameters. Establecer_Idioma fills menu and tooltip
' texts from resources in the library language. preparaControles rebuilds the legend with one
' checkbox row per series and records each row in colCheks; the active-series highlight and
' hit-testing translate between series numbers and colCheks positions with the rule index = Count
' - number. actualizaMapa and cambiaGrafico run the rebuild steps in a fixed order while bMeMeto
' is False, which makes SizeControls do nothing. cambiaInterpreta and cambiaDatos copy
' esaInterpreta values into the text boxes, and sacaDatosDesdeText copies edited text back and
' raises CambioEnInterpreta.
Imports funGene.funCadenas
Imports funGene.funConver
Imports funGene.funDeclara
Imports funGene.funExtensiones
Imports funGene.funMates
Imports funGene.funMisce
Imports funGDI.funDeclara
Imports funGDI.funGDI
Imports funTrasero
Imports funTrasero.funDeclara
Imports funPibe.funDeclara
Imports braraZo.funDeclara
Imports funSlug.funSlug

Imports System.Drawing.Drawing2D
Imports System.Text
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Threading

Partial Public Class frmGraficoSlug
    Inherits System.Windows.Forms.Form
    Implements funGene.funDeclara.IConNombre
    Implements funTrasero.funDeclara.IConGrafico
    '----------------------------------------------------
    'requerimientos de un Dialog:
    '    activar el idioma do defecto o guardado
    '    al acabar Aplica y/o guarta idioma
    '    control de cambios
    '    verifica la hoja de datos
    '----------------------------------------------------
#Region "CAMBIO Y GUARDO DE IDIOMA"
    ''' <summary>
    ''' Fills menu texts from the form's resource file and tooltips from shared text constants; if
    ''' anything throws, idiomaError is called and the texts already assigned stay as they are.
    ''' </summary>
    Private Sub Establecer_Idioma()
        Dim objResourceManager As Resources.ResourceManager

        Try
            ' The UI culture is set on the next line, before the first GetString, so every lookup
            ' resolves in the library language.
            objResourceManager = New System.Resources.ResourceManager(GetType(frmGraficoSlug))
            'PASA EL TEXTO DE CADA ENTRADA DE TEXTO AL VECTOR DE STRINGS
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(IdiomaDeLaLibreria)

            mnuArc.Text = objResourceManager.GetString("mnu_1")
            mnuArcConfig.Text = objResourceManager.GetString("mnu_17")
            mnuArcConfigPag.Text = objResourceManager.GetString("mnu_171")
            mnuArcConfigImp.Text = objResourceManager.GetString("mnu_172")
            mnuArcPrint.Text = objResourceManager.GetString("mnu_18")
            mnuArcExp.Text = objResourceManager.GetString("mnu_15")
            mnuArcFin.Text = objResourceManager.GetString("mnu_19")

            mnuSer.Text = objResourceManager.GetString("mnu_2")
            mnuSerNue.Text = objResourceManager.GetString("mnu_21")
            mnuSerEli.Text = objResourceManager.GetString("mnu_23")
            mnuSerPropis.Text = objResourceManager.GetString("mnu_16")
            mnuSerMov_1.Text = objResourceManager.GetString("mnu_25")
            mnuSerMov_2.Text = objResourceManager.GetString("mnu_26")
            mnuSerMov_3.Text = objResourceManager.GetString("mnu_27")
            mnuSerMov_4.Text = objResourceManager.GetString("mnu_28")

            ' The Data menu caption comes from a shared constant with its first letter uppercased,
            ' not from the resource file.
            mnuDat.Text = ToUpperFirst(APLI_GENE_ITEM_DATOS)
            mnuDat_1.Text = objResourceManager.GetString("mnu_61")
            mnuDat_2.Text = objResourceManager.GetString("mnu_62")


            mnuGra.Text = objResourceManager.GetString("mnu_3")
            ' The chart Properties item reuses key "mnu_16", the same as the series Properties
            ' item.
            mnuGraPropis.Text = objResourceManager.GetString("mnu_16")
            mnuGraPropisX.Text = APLI_TRASERO_ITEM_EJEX
            mnuGraPropisY.Text = APLI_TRASERO_ITEM_EJEY
            mnuGraEje2.Text = objResourceManager.GetString("mnu_31")

            mnuVer.Text = objResourceManager.GetString("mnu_4")
            mnuVerNotas.Text = objResourceManager.GetString("mnu_41")
            mnuVerLey.Text = objResourceManager.GetString("mnu_42")
            mnuVerGra.Text = objResourceManager.GetString("mnu_43")
            mnuVerPar.Text = objResourceManager.GetString("mnu_44")

            mnuHer.Text = objResourceManager.GetString("mnu_7")
            mnuHerOptimiza.Text = objResourceManager.GetString("mnu_71")
            mnuHerExc_0.Text = objResourceManager.GetString("mnu_72")
            mnuHerFijar.Text = objResourceManager.GetString("mnu_73")
            mnuHerSimula.Text = objResourceManager.GetString("mnu_74")

            mnuAyu.Text = objResourceManager.GetString("mnu_5")
            mnuAyuMan.Text = objResourceManager.GetString("mnu_51")
            mnuAyuAce.Text = objResourceManager.GetString("mnu_52")

            cmdBoton_0.ToolTipText = APLI_GENE_ITEM_VOLVER

            cmdBoton_1.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP2
            cmdBoton_2.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP3
            cmdBoton_3.ToolTipText = ToUpperFirst(APLI_SLUG_ITEM_INTERPRETA)
            cmdBoton_4.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP4

            optBoton_0.ToolTipText = APLI_GENE_ITEM_SELECCIONAR
            optBoton_1.ToolTipText = APLI_GENE_ITEM_ZOOMMAX
            optBoton_2.ToolTipText = APLI_GENE_ITEM_ZOOMMIN
            optBoton_3.ToolTipText = APLI_GENE_ITEM_INFO
            optBoton_4.ToolTipText = APLI_GENE_ITEM_PAN

            cmdBoton_11.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP1
            cmdBoton_12.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP5
            cmdBoton_13.ToolTipText = APLI_TRASERO_GRAFI_TOOLTIP6

            cmdBoton_5.ToolTipText = APLI_TRASERO_ROTU_ACERCA
            cmdBoton_6.ToolTipText = APLI_TRASERO_ROTU_MANUAL

            ' Copies the caption of mnuHerExc_0, so it must run after that caption is set above.
            cmdBoton_7.ToolTipText = mnuHerExc_0.Text
            ' Same resource key as lblTitulo_2, so the button tooltip and the panel title always
            ' match.
            cmdBoton_8.ToolTipText = objResourceManager.GetString("lblT_2")

            lblTitulo_1.Text = APLI_GENE_ITEM_LEYENDA
            lblTitulo_2.Text = objResourceManager.GetString("lblT_2")

            chkPuntos.Text = APLI_PIBE_TOOLTIP3

            lblDatos_2.Text = objResourceManager.GetString("lblD_2")
            lblDatos_3.Text = objResourceManager.GetString("lblD_3")

            ToolTip1.SetToolTip(chkCandado_0, APLI_PIBE_TOOLTIP1)
            ToolTip1.SetToolTip(chkCandado_1, APLI_PIBE_TOOLTIP1)
            ToolTip1.SetToolTip(chkCandado_2, APLI_PIBE_TOOLTIP1)
            ToolTip1.SetToolTip(chkCandado_3, APLI_PIBE_TOOLTIP1)

            ToolTip1.SetToolTip(txtInc_0, APLI_PIBE_ITEM_INCREMENTO)
            ToolTip1.SetToolTip(txtInc_1, APLI_PIBE_ITEM_INCREMENTO)
            ToolTip1.SetToolTip(txtInc_2, APLI_PIBE_ITEM_INCREMENTO)
            ToolTip1.SetToolTip(txtInc_3, APLI_PIBE_ITEM_INCREMENTO)

            ToolTip1.SetToolTip(cmdOK_0, APLI_GENE_ITEM_CANCELAR)
            ToolTip1.SetToolTip(cmdOK_1, APLI_GENE_ITEM_ACEPTAR)

            ToolTip1.SetToolTip(chkPuntos, APLI_PIBE_TOOLTIP3)

        Catch excepcion As Exception
            idiomaError(IdiomaDeLaLibreria)
        End Try
    End Sub
#End Region

#Region "GRÁFICO"

    ''' <summary>
    ''' Función global del formulario. Al inicio trata de declarar hGrafico=ese
    ''' </summary>
    ''' <param name="_miGrafi"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Instance(ByVal _miGrafi As clsGrafico _
                                    , ByVal Interpretacion As clsInterpretaSlug) As frmGraficoSlug
        ' Creates a form only when none exists or the old one was disposed; otherwise the existing
        ' form is returned and the arguments passed here are ignored.
        If (ChildInstance Is Nothing OrElse ChildInstance.IsDisposed) Then
            ChildInstance = New frmGraficoSlug(_miGrafi, True, Interpretacion)
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function

    ''' <summary>
    ''' Rebuilds the legend: one 40-pixel row per series, drawn top to bottom from the last series
    ''' to the first. The last area is cached in nHectarea so an unchanged size skips the work
    ''' unless bEntroDeTodas forces it. With 3 series, series 3 is row 0 (y 0), series 2 is row 1 (y
    ''' 40) and series 1 is row 2 (y 80), so colCheks index = Count - series number.
    ''' </summary>
    Private Sub preparaControles(Optional ByVal bEntroDeTodas As Boolean = False)
        Dim g As Graphics = picLeyenda.CreateGraphics()
        Dim G2 As Graphics
        Dim serieActivar As clsRepresentaSerie
        Dim i, nAlto, nPosi, nHeigh As Integer
        Dim alAnchoTexto, alAlturTexto, alAltoSalida As Single
        Dim nombre As String = ""
        Dim eCheck As vControlPlus


        ' The Graphics created above is disposed on this early exit as well.
        If nHectarea = (picLeyenda.Height * picLeyenda.Width) And Not bEntroDeTodas Then
            g.Dispose()
            Exit Sub
        End If

        nHectarea = picLeyenda.Height * picLeyenda.Width

        'ANTES DE REHACER TODO
        'QUITO LO CHECKBOXES ANTERIORES
        For i = picLeyenda.Controls.Count - 1 To 0 Step -1
            ' Walks the controls backwards so removing one does not shift the indexes still to be
            ' visited.
            If TypeOf picLeyenda.Controls(i) Is CheckBox Then
                Dim chkViejo As CheckBox = DirectCast(picLeyenda.Controls(i), CheckBox)
                picLeyenda.Controls.Remove(chkViejo)
                ' The handler is detached before disposal so the old checkbox keeps no link to
                ' chkCapasClick.
                RemoveHandler chkViejo.CheckedChanged, AddressOf chkCapasClick
                chkViejo.Dispose()
            End If
        Next
        ' colCheks is emptied so it holds only the rows created below.
        colCheks.Clear()

        'ver cuanto cabe
        nPosi = 40 * miGrafico.Count
        ' bMeMeto stays False while the height changes, so SizeControls returns at once. For 3
        ' series the new height is 3 * 40 + 10 = 130.
        bMeMeto = False
        picLeyenda.Height = nPosi + 10

        G2 = getGraphicsObject(picLeyenda)
        ' The legend background is cleared to the color of picFondo_0, so the legend matches the
        ' panel behind it.
        G2.Clear(picFondo_0.BackColor)
        bMeMeto = True

        nPosi = 0
        ' Runs from Count down to 1, so the highest-numbered series ends up at the top of the
        ' legend.
        For i = miGrafico.Count To 1 Step -1
            Dim chkGrafico As New CheckBox

            serieActivar = miGrafico.Item(i - 1)
            chkGrafico.Text = ""
            ' The checkbox sits 3 pixels from the left and 4 pixels below the top of its row, with
            ' a size of 13 by 16.
            chkGrafico.SetBounds(3, nPosi + 4, 13, 16)
            If serieActivar.Visible Then
                chkGrafico.CheckState = CheckState.Checked
            Else
                chkGrafico.CheckState = CheckState.Unchecked
            End If
            chkGrafico.Visible = True
            chkGrafico.TabStop = True

            ' The series name starts one pixel right of the checkbox and one pixel below its top.
            ' It gets the rest of the legend width.
            alAnchoTexto = chkGrafico.Left + chkGrafico.Width + 1
            alAlturTexto = chkGrafico.Top + 1
            nombre = Trim(serieActivar.SerieDatos.Nombre)

            textoEnPicPic(G2, picLeyenda.Font, Color.Black, alAnchoTexto, alAlturTexto, nombre, picLeyenda.Width - alAnchoTexto, 2, alAltoSalida)

            nAlto = 40
            ' Tag and Name carry the 1-based series number i, not the row position.
            chkGrafico.Tag = CStr(i)
            chkGrafico.Name = "chkCapas_" & CStr(i)
            AddHandler chkGrafico.CheckedChanged, AddressOf chkCapasClick
            picLeyenda.Controls.Add(chkGrafico)
            'añadir el objeto al vector con labels y checkboxes
            eCheck = New vControlPlus(i, New Rectangle(0, nPosi, picLeyenda.Width, nAlto), serieActivar.SerieDatos.Nombre, chkGrafico)
            ' colCheks receives rows in top-to-bottom order, matching the index = Count - number
            ' rule used by activaCapa and llamaRecuadroEleLeye.
            colCheks.Add(eCheck)
            nPosi += nAlto
        Next i

        G2.Dispose()
        g.Dispose()

        picLeyenda.Refresh()

        nHeigh = picLeyenda.Height
        ' The scroll bar appears only when the legend is taller than picFondo_0. Example: height
        ' 130 in a 100-pixel panel gives Maximum 30 + 40 + 25 = 95, LargeChange max(1, 13) = 13
        ' and SmallChange max(1, round(1.3)) = 1.
        If nHeigh > picFondo_0.Height Then
            VScroll1.Maximum = nHeigh - picFondo_0.Height + nAlto + 25
            VScroll1.Visible = True
            VScroll1.LargeChange = fMax(1, nHeigh \ 10)
            VScroll1.SmallChange = fMax(1, CInt(Round(VScroll1.LargeChange / 10)))
        Else
            VScroll1.Visible = False
            ' When everything fits, the scroll position is reset to 0 so the legend is not left
            ' offset.
            VScroll1.Value = 0
        End If

        If miGrafico.Count > 0 Then
            nombre = "Elemento Activo: " & miGrafico.serieActiva.SerieDatos.Nombre
        Else
            nombre = ""
        End If

    End Sub

    ''' <summary>
    ''' Series IDs are renumbered first so that the legend rows and the axis menu built next use the
    ''' current numbers. bMeMeto is False for the whole rebuild. The chart is then flagged as
    ''' changed.
    ''' </summary>
    Public Sub actualizaMapa()
        bMeMeto = False
        miGrafico.reNumeraIDE()
        preparaControles(True)
        actualizaMenu()
        refrescar(True, True)
        bMeMeto = True
        miGrafico.HayCambios = True
    End Sub

    Private Sub actualizaMenu()
        ' One item per series, ticked when it is on the second vertical axis; the Tag holds its
        ' 1-based number, which mnuGraEje2Todas_Click reads.
        mnuGraEje2.DropDownItems.Clear()
        For Each repSerie As clsRepresentaSerie In miGrafico.Enumera
            Dim unMenu As New ToolStripMenuItem(repSerie.SerieDatos.Nombre) With {.Name = "mnuGraEje2Todas_" & repSerie.IDE, .Tag = repSerie.IDE, .Checked = (repSerie.EjeVertical = TipoEje.Eje2)}
            AddHandler unMenu.Click, AddressOf mnuGraEje2Todas_Click
            mnuGraEje2.DropDownItems.Add(unMenu)
        Next
    End Sub

    ''' <summary>
    ''' X is the splitter position, clamped so each side keeps at least tMinWidth. Example: Width
    ''' 800 and tMinWidth 100 turn X = 750 into 700. With a 4-pixel splitter, the right panel gets
    ''' 800 - (700 + 4 + 8) = 88.
    ''' </summary>
    Public Sub SizeControls(ByVal X As Integer)
        Dim nArriba As Integer

        ' Does nothing while a rebuild holds bMeMeto False.
        If Not bMeMeto Then Exit Sub

        X = fMax(tMinWidth, fMin(X, Me.Width - tMinWidth))
        ' Panels start below the menu strip and the tool strip, and end at the top of picEstado.
        nArriba = MenuStrip1.Height + ToolStrip1.Height
        If bVerLeyenda Then
            objIzq.Visible = True
            imgSplitter.Visible = True
            objIzq.Width = X
            imgSplitter.Left = X
            objDer.Left = X + imgSplitter.Width
            objDer.Width = Me.Width - (objIzq.Width + imgSplitter.Width + 8)
            objIzq.Top = nArriba
            objDer.Top = nArriba
            imgSplitter.Top = objIzq.Top
            objIzq.Height = picEstado.Top - nArriba
            objDer.Height = objIzq.Height
            imgSplitter.Height = objIzq.Height
        Else
            ' With the legend hidden, the right panel takes the full width less 8 pixels.
            objIzq.Visible = False
            imgSplitter.Visible = False
            objDer.Left = 0
            objDer.Width = Me.Width - 8
            objDer.Top = nArriba
            objDer.Height = picEstado.Top - nArriba
        End If
        ' Both panels are redrawn after every layout change.
        refrescar(True, True)
    End Sub

#End Region

#Region "LA LEYENDO Y MENÚ"

    ''' <summary>
    ''' nnn is the 1-based number of the series to activate; it is not modified. The old highlight
    ''' is erased first. Any error there, such as no active series, is ignored so the new selection
    ''' still goes ahead.
    ''' </summary>
    Private Sub activaCapa(ByRef nnn As Integer)
        Dim pepito As vControlPlus
        'quito recuadro al activo
        Try
            pepito = colCheks.Item(miGrafico.Count - miGrafico.serieActiva.IDE)
            recuadraEleLeye(picLeyenda, pepito, EstiloLeyenda.Borrar)
        Catch ex As Exception
        End Try


        'activo capa seleccionada
        miGrafico.NumeroSerieActiva = nnn
        ' No range check here: nnn must be between 1 and Count, or colCheks.Item fails. Example:
        ' Count 3 and nnn 1 give index 2, the bottom row.
        pepito = colCheks.Item(miGrafico.Count - nnn)
        recuadraEleLeye(picLeyenda, pepito, EstiloLeyenda.Resaltar)

    End Sub

    ''' <summary>
    ''' Redraws the highlight on the active series row, for example after the legend has been
    ''' rebuilt.
    ''' </summary>
    Private Sub llamaRecuadroEleLeye()
        Dim nIndice As Integer
        Dim pepito As vControlPlus

        ' Returns at once in the designer, where the series data is not loaded.
        If Me.DesignMode Then Exit Sub

        If (miGrafico IsNot Nothing AndAlso miGrafico.NumeroSerieActiva > 0) And colCheks.Count > 0 Then
            ' The index is clamped into colCheks, so a stale active number still marks a row.
            ' Example: Count 3 and active 5 give -2, clamped to 0.
            nIndice = miGrafico.Count - miGrafico.NumeroSerieActiva
            nIndice = fMax(0, fMin(nIndice, colCheks.Count - 1))
            pepito = colCheks.Item(nIndice)
            recuadraEleLeye(picLeyenda, pepito, EstiloLeyenda.Resaltar)
        End If
    End Sub

    ''' <summary>
    ''' Maps a legend y coordinate to the series number of the first row whose band, from nArri to
    ''' nArri + nAlto, InterAbierto accepts. It returns 0 when no row matches.
    ''' </summary>
    Public Function devuelveNumControl(ByVal nYY As Integer) As Integer
        Dim nNumero As Integer

        For Each eCheck As vControlPlus In colCheks
            If InterAbierto(eCheck.nArri, nYY, eCheck.nArri + eCheck.nAlto) Then
                nNumero = eCheck.nID
                Exit For
            End If
        Next
        Return nNumero
    End Function

    ''' <summary>
    ''' nnn is a signed offset applied to the zero-based position of the active series. The target
    ''' is clamped to the list. Example: 4 series, active 2 (position 1), nnn +5 gives min(6, 3) =
    ''' 3, so the series moves to the end and becomes number 4.
    ''' </summary>
    Public Sub mueveCapa(ByVal nnn As Integer, Optional ByVal bCapaActiva As Boolean = True)
        Dim nNueva As Integer
        Dim nActual As Integer = miGrafico.NumeroSerieActiva - 1

        nNueva = fMax(0, fMin(nActual + nnn, miGrafico.Count - 1))
        ' If clamping leaves the position unchanged, nothing is moved or rebuilt.
        If nNueva <> nActual Then
            miGrafico.cambiaCapa(nActual, nNueva)
            ' With bCapaActiva False, NumeroSerieActiva is left at its old value.
            If bCapaActiva Then miGrafico.NumeroSerieActiva = nNueva + 1
            actualizaMapa()
        End If
    End Sub

    ''' <summary>
    ''' Edits the active series by command number. 1 stores a clone in miSerieCopia and removes the
    ''' original without asking. 2 only clones. 3 asks for confirmation, then removes and clears the
    ''' stored copy. 4 adds the stored copy. The function returns True in every case.
    ''' </summary>
    Public Function edicionCapas(ByVal nIndex As Integer) As Boolean
        Dim nActiva As Integer = miGrafico.NumeroSerieActiva

        Select Case nIndex
            Case 1, 3
                If nActiva > 0 Then
                    Dim respuesta As MsgBoxResult
                    If nIndex = 1 Then
                        respuesta = MsgBoxResult.Yes
                    Else
                        Dim sMensaje As String = APLI_TRASERO_AVISO105_1 & miGrafico.serieActiva.SerieDatos.Nombre & APLI_TRASERO_AVISO105_2
                        respuesta = MsgBox(sMensaje, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, APLI_GENE_ITEM_CONFIRMAR)
                    End If
                    If respuesta = MsgBoxResult.Yes Then
                        If nIndex = 1 Then
                            miSerieCopia = miGrafico.serieActiva.clonaClase()
                        Else
                            miSerieCopia = Nothing
                        End If
                        If miGrafico.Remove(miGrafico.serieActiva) Then
                            ' Keeps the active number in range after removal. Example: 3 series
                            ' with number 3 removed leave Count 2, so number 2 becomes active.
                            ' Removing the only series gives 0.
                            nActiva = fMax(0, fMin(nActiva, miGrafico.Count))
                            miGrafico.NumeroSerieActiva = nActiva
                            actualizaMapa()
                        Else
                            ' If Remove fails, the clone taken for command 1 is dropped.
                            miSerieCopia = Nothing
                        End If
                        ' bHayAlgo records whether a series copy is now held.
                        bHayAlgo = Not (miSerieCopia Is Nothing)
                    End If
                End If
            Case 2
                If miGrafico.NumeroSerieActiva > 0 Then
                    miSerieCopia = miGrafico.serieActiva.clonaClase()
                    bHayAlgo = True
                End If
            Case 4
                If miSerieCopia IsNot Nothing Then
                    ' The added copy starts hidden. miSerieCopia is cleared afterwards, so one
                    ' copy can be added only once.
                    miSerieCopia.Visible = False
                    miGrafico.AddSerie(miSerieCopia)
                    actualizaMapa()
                    miSerieCopia = Nothing
                    bHayAlgo = False
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Reuses the notes window unless it is missing or disposed, and makes it owned by this form.
    ''' The stored window position is marked visible and saved back to the chart before it is passed
    ''' on.
    ''' </summary>
    Private Sub muestraNotas()
        Dim vSituacion As funGDI.funDeclara.Ventana = miGrafico.SituacionNotas

        If fNotas Is Nothing OrElse fNotas.IsDisposed Then
            fNotas = New braraZo.frmNotas
        End If
        AddOwnedForm(fNotas)
        vSituacion.Visible = True
        miGrafico.SituacionNotas = vSituacion
        fNotas.Titulo = miGrafico.TituloEnNotas
        fNotas.Texto = miGrafico.TextoEnNotas
        fNotas.Ventana = miGrafico.SituacionNotas.R
        fNotas.Show()
    End Sub
#End Region

#Region "EVENTOS PERSONALES"


    ''' <summary>
    ''' Renders the chart into a bitmap with one pixel per page-bounds unit, using high-quality
    ''' settings. The bitmap is stretched onto the page, and the legend image, if visible, is drawn
    ''' on top at its on-screen Left and Top without scaling.
    ''' </summary>
    Private Sub Print_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim antiasis As CompositingQuality = CompositingQuality.HighQuality
        Dim antismo As SmoothingMode = SmoothingMode.HighQuality
        Dim antiterp As InterpolationMode = InterpolationMode.HighQualityBicubic

        Dim nAncho As Single = e.PageBounds.Width
        Dim nAlto As Single = e.PageBounds.Height

        Dim MiPrinterImage As New Bitmap(CInt(nAncho), CInt(nAlto))
        'esta sera la imagen pintada en la impresora
        Dim G As Graphics = Graphics.FromImage(MiPrinterImage)

        G.CompositingQuality = antiasis
        G.SmoothingMode = antismo
        G.InterpolationMode = antiterp

        'remite a bordeMapa2 que existe en ambos casos
        dibuja(G, nAncho, nAlto)

        e.Graphics.CompositingQuality = antiasis
        e.Graphics.SmoothingMode = antismo
        e.Graphics.InterpolationMode = antiterp

        '' Draw the image.
        e.Graphics.DrawImage(MiPrinterImage, 0, 0, e.PageBounds.Width, e.PageBounds.Height)

        If picLeyendaMapa.Visible Then e.Graphics.DrawImage(picLeyendaMapa.BackgroundImage, picLeyendaMapa.Left, picLeyendaMapa.Top)

        ' The bitmap and its Graphics are created per page, so both are disposed here.
        G.Dispose()
        MiPrinterImage.Dispose()

        ' The whole chart fits on one page, so printing always stops after this page.
        e.HasMorePages = False

    End Sub


#End Region

#Region " 'EVENTOS DE INTERFAZ vVENTANA"

    ''' <summary>
    ''' Shows or hides the help menu, its separator, and the two help buttons, which have the About
    ''' and Manual tooltips, all together.
    ''' </summary>
    Public Sub activaMenuAyuda(ByVal bMuestroAyuda As Boolean)
        mnuAyu.Visible = bMuestroAyuda
        ToolStripSeparator8.Visible = bMuestroAyuda
        cmdBoton_5.Visible = bMuestroAyuda
        cmdBoton_6.Visible = bMuestroAyuda
    End Sub

#End Region

#Region "DIBUJAR"

    ''' <summary>
    '''  en esta función se dibuja
    '''  los ejes,muescas,títulos,... son requeridos
    '''  todos los objetos excepto el mapa que es constante
    ''' </summary>
    ''' <param name="G"></param>
    ''' <remarks></remarks>
    Private Sub dibujarResto(G As Graphics)
        '----------------------------------------
        'dibuja lo específico de la interpretación
        '----------------------------------------
    End Sub

#End Region

#Region "INTERPRETACIÓN"

    ''' <summary>
    ''' pan_1 and pan_2 are never visible together: pan_1 is shown for Cooper and AltaConduc, and
    ''' pan_2 for every other mode. pan_3 depends only on bPiel.
    ''' </summary>
    Private Sub alturaPanParam()
        pan_1.Visible = esaInterpreta.MODO = metodo_interpreta.Cooper Or esaInterpreta.MODO = metodo_interpreta.AltaConduc
        pan_2.Visible = Not (esaInterpreta.MODO = metodo_interpreta.Cooper Or esaInterpreta.MODO = metodo_interpreta.AltaConduc)
        pan_3.Visible = esaInterpreta.bPiel
    End Sub

    ''' <summary>
    ''' Refreshes only the parameter values and locks. bMeMeto is cleared while the boxes are filled
    ''' and restored to its previous value afterwards.
    ''' </summary>
    Private Sub cambiaDatos()
        Dim bAntes As Boolean = bMeMeto

        bMeMeto = False
        ' bFijo slots: 1 is T and 2 is S (Cooper); 3 is K; 4 is Le or B; 5 is sigma. Every value
        ' is formatted with fFormatoLimitado(…, 5, True).
        If esaInterpreta.MODO = metodo_interpreta.Cooper Then
            txtDatos_0.Text = fFormatoLimitado(esaInterpreta.nTT, 5, True)
            chkCandado_0.Checked = esaInterpreta.bFijo(1)
            txtDatos_1.Text = fFormatoLimitado(esaInterpreta.nSS, 5, True)
            chkCandado_1.Checked = esaInterpreta.bFijo(2)
        ElseIf esaInterpreta.MODO = metodo_interpreta.AltaConduc Then
            txtDatos_0.Text = fFormatoLimitado(esaInterpreta.nKK, 5, True)
            chkCandado_0.Checked = esaInterpreta.bFijo(3)
            txtDatos_1.Text = fFormatoLimitado(esaInterpreta.LE, 5, True)
            chkCandado_1.Checked = esaInterpreta.bFijo(4)
        Else
            txtDatos_0.Text = fFormatoLimitado(esaInterpreta.nKK, 5, True)
            chkCandado_0.Checked = esaInterpreta.bFijo(3)
            txtDatos_2.Text = fFormatoLimitado(esaInterpreta.BB, 5, True)
            chkCandado_2.Checked = esaInterpreta.bFijo(4)
        End If
        txtDatos_3.Text = fFormatoLimitado(esaInterpreta.nSigma, 5, True)
        chkCandado_3.Checked = esaInterpreta.bFijo(5)
        bMeMeto = bAntes
    End Sub

    ''' <summary>
    ''' Full reset of the parameter panel when the interpretation or its mode changes. It sets
    ''' labels, units, tooltips, values and lock visibility, then ends with bMeMeto True whatever it
    ''' was before.
    ''' </summary>
    Private Sub cambiaInterpreta()
        bMeMeto = False
        ' Parameter initialisation is requested only when TMAX is below 60, for example 45 sets it
        ' and 60 does not.
        esaInterpreta.bIniciarParam = esaInterpreta.TMAX < 60
        sNotasInterpreta = ""
        cmdBoton_3.Enabled = esaInterpreta.MiEnsayo.HayMedidas
        picParametros.Visible = False
        ' The three panels are enabled only when the interpretation has a curve.
        picPanel_0.Enabled = esaInterpreta.hayCurva()
        picPanel_1.Enabled = esaInterpreta.hayCurva()
        picPanel_2.Enabled = esaInterpreta.hayCurva()
        alturaPanParam()
        If esaInterpreta.MODO = metodo_interpreta.Cooper Then
            lblDatos_0.Text = "T"
            txtDatos_0.Text = fFormatoLimitado(esaInterpreta.nTT, 5, True)
            ToolTip1.SetToolTip(txtDatos_0, ToUpperFirst(APLI_PIBE_ITEM_TRASMISI))
            lblUnis_0.Text = "m²/s"
            chkCandado_0.Checked = esaInterpreta.bFijo(1)
            lblDatos_1.Text = "S"
            txtDatos_1.Text = fFormatoLimitado(esaInterpreta.nSS, 5, True)
            ToolTip1.SetToolTip(txtDatos_1, ToUpperFirst(APLI_PIBE_ITEM_ALMACENA))
            lblUnis_1.Text = ""
            chkCandado_1.Checked = esaInterpreta.bFijo(2)
        ElseIf esaInterpreta.MODO = metodo_interpreta.AltaConduc Then
            lblDatos_0.Text = "K"
            txtDatos_0.Text = fFormatoLimitado(esaInterpreta.nKK, 5, True)
            ToolTip1.SetToolTip(txtDatos_0, ToUpperFirst(APLI_SLUG_AVISO005))
            lblUnis_0.Text = "m/s"
            chkCandado_0.Checked = esaInterpreta.bFijo(3)
            lblDatos_1.Text = "Le"
            txtDatos_1.Text = fFormatoLimitado(esaInterpreta.LE, 5, True)
            ToolTip1.SetToolTip(txtDatos_1, ToUpperFirst(APLI_SLUG_AVISO009))
            lblUnis_1.Text = "m"
            chkCandado_1.Checked = esaInterpreta.bFijo(4)
        Else
            lblDatos_0.Text = "K"
            txtDatos_0.Text = fFormatoLimitado(esaInterpreta.nKK, 5, True)
            ToolTip1.SetToolTip(txtDatos_0, ToUpperFirst(APLI_SLUG_AVISO005))
            lblUnis_0.Text = "m/s"
            chkCandado_0.Checked = esaInterpreta.bFijo(3)
            txtDatos_2.Text = fFormatoLimitado(esaInterpreta.BB, 5, True)
            ToolTip1.SetToolTip(txtDatos_2, ToUpperFirst(APLI_SLUG_AVISO004))
            chkCandado_2.Checked = esaInterpreta.bFijo(4)
        End If
        ' Sigma uses txtDatos_3 and slot 5 in every mode.
        txtDatos_3.Text = fFormatoLimitado(esaInterpreta.nSigma, 5, True)
        chkCandado_3.Checked = esaInterpreta.bFijo(5)
        ' Locks 0 and 1 are shown only for Cooper and AltaConduc. Locks 2 and 3 are always hidden.
        chkCandado_0.Visible = esaInterpreta.MODO = metodo_interpreta.Cooper Or esaInterpreta.MODO = metodo_interpreta.AltaConduc
        chkCandado_1.Visible = esaInterpreta.MODO = metodo_interpreta.Cooper Or esaInterpreta.MODO = metodo_interpreta.AltaConduc
        chkCandado_2.Visible = False
        chkCandado_3.Visible = False
        bMeMeto = True
    End Sub

    ''' <summary>
    ''' Converts edited text to a number through controlValorCampo in group 7. The field number is
    ''' the box index, except outside Cooper mode, where indexes 0 and 1 become fields 10 and 11.
    ''' Example: outside Cooper, index 0 uses field 10 and the value is stored in nKK; index 2 uses
    ''' field 2 and goes to BB.
    ''' </summary>
    Private Sub sacaDatosDesdeText(ByVal nIndex As Integer, ByVal sTexto As String)
        Dim nCampo As Integer = nIndex
        Dim nValor As Single

        If Interpretacion.MODO <> metodo_interpreta.Cooper Then
            If nIndex = 0 Then
                nCampo = 10
            ElseIf nIndex = 1 Then
                nCampo = 11
            End If
        End If
        nValor = CSng(controlValorCampo(7, nCampo, sTexto).ToNumber())
        Select Case nIndex
            Case 0
                If esaInterpreta.MODO = metodo_interpreta.Cooper Then
                    esaInterpreta.nTT = nValor
                Else
                    esaInterpreta.nKK = nValor
                End If
            Case 1
                If esaInterpreta.MODO = metodo_interpreta.Cooper Then
                    esaInterpreta.nSS = nValor
                Else
                    esaInterpreta.LE = nValor
                End If
            Case 2
                esaInterpreta.BB = nValor
            Case 3
                esaInterpreta.nSigma = nValor
        End Select
        ' Every edit marks the interpretation as changed and notifies listeners through
        ' CambioEnInterpreta.
        esaInterpreta.HayCambios = True
        RaiseEvent CambioEnInterpreta(esaInterpreta)
    End Sub

#End Region

#Region "EVENTOS PERSONALES DE CAMBIO DE COMPORTAMIENTO EN INDICES Y FLECHAS"

    ''' <summary>
    ''' Points the chart at picMapa, sets the window title, and rebuilds the legend, the chart and
    ''' the axis menu with bMeMeto held False. Unlike actualizaMapa, it neither renumbers series nor
    ''' flags changes.
    ''' </summary>
    Private Sub cambiaGrafico()
        ' toda la batería de procesos cuando hay cambiao de gráfico
        miGrafico.Lienzo = picMapa
        ' Choose picks the unit by TratamientoTemporal + 1: 0 gives no unit, 1 days, 2 months, and
        ' 3 or 4 years. Example: value 2 with Intervalo 3 ends the title with "(x 3 " plus the
        ' months text.
        Me.Text = miGrafico.Nombre & " - " & APLI_TRASERO_ITEM_TRATAMIENTO & " : " & funTrasero.funDeclara.EnumToString(miGrafico.TratamientoTemporal) & " (x " & miGrafico.Intervalo.ToString() & " " & Choose(miGrafico.TratamientoTemporal + 1, "", APLI_TRASERO_UNIS_DIAS, APLI_TRASERO_UNIS_MESES, APLI_TRASERO_UNIS_AGNUS, APLI_TRASERO_UNIS_AGNUS).ToString() & " )"
        esaListaSeries.Clear()
        bMeMeto = False
        preparaControles(True)
        refrescar(True, True)
        actualizaMenu()
        bMeMeto = True
    End Sub

    Public Sub refresEleGraf(Optional nQue As Integer = 0, Optional bRedibuja As Boolean = True)
    End Sub

#End Region
End Class

' Lets the user choose which rings of one annular group are flagged. Each ring is drawn as a
' centred panel scaled to its outer dimension, and clicking a panel toggles its colour. The
' constructor or the shared Instance takes the group from the caller's list. Load localizes the
' texts, centres the form and paints. Clicks on a ring or on the same-pattern checkbox update
' bFlag in the group and repaint from it. Accept rewrites the flags from the panel colours and
' hides with OK, while Cancel or the close box hide with Cancel, so the form is not disposed and
' can be shown again.
Imports System.ComponentModel

Imports funGene
Imports funGene.funMisce
Imports funGene.funDeclara

Imports funHidro
Imports funHidro.funDeclara

Imports funGDI.funGDI
Imports funGDI.funRelleno
Imports funGDI.funDeclara

Imports brimeTec
Imports brimeTec.funDeclaraProyecto
Imports brimeTec.fundeclaraApli
Imports brimeTec.funDeclaraDiag

Imports funDeclara

Public Class frmAnularSel
    Dim losAnulares As List(Of vAnulares)
    Dim elGrupoAnular As vAnulares
    Dim bIsoTrama As Boolean
    Dim nMaxColTramas As Integer
    ''' <summary>
    ''' One panel per ring, rebuilt on every repaint; a panel's back colour is the selection state
    ''' that Accept reads back.
    ''' </summary>
    Dim misPic() As Panel
    Dim colorSel As Color = Color.Pink
    Dim colorNoSel As Color = Color.LightGray
    ''' <summary>
    ''' Stays False until Load has painted once, so Resize and checkbox clicks do nothing before the
    ''' panels exist.
    ''' </summary>
    Dim bMeMeto As Boolean ' los carga en pantalla 
    Dim bCerrarForm As Boolean = False
    ''' <summary>
    ''' Set when Accept is refused, so FormClosing keeps the form open.
    ''' </summary>
    Dim bOtraVezNo As Boolean = False
    Dim bHayCambios As Boolean
    Dim bHayCambioEnTramo As Boolean
    Dim sTexto As String
    Dim elToolTip As ToolTip
    Dim sIdioma As String = "es-ES"


    ''' <summary>
    ''' Shared single form; Instance reuses it while it is not disposed.
    ''' </summary>
    Private Shared ChildInstance As frmAnularSel = Nothing

    Public ReadOnly Property AnularesPozo() As List(Of vAnulares)
        Get
            AnularesPozo = losAnulares
        End Get
    End Property
    Public ReadOnly Property GrupoAnular() As vAnulares
        Get
            GrupoAnular = elGrupoAnular
        End Get
    End Property

    ''' <summary>
    ''' elAnularSel indexes the caller's list; MaxColTramas is only displayed in lblInfo.
    ''' </summary>
    Public Sub New(ByVal AnularesPozo As List(Of vAnulares), ByVal elAnularSel As Integer, ByVal MaxColTramas As Integer)

        ' Llamada necesaria para el Diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        losAnulares = AnularesPozo
        elGrupoAnular = AnularesPozo(elAnularSel)
        ' The rings are edited in a copy of their list, so Cancel leaves the caller's list as it was.
        elGrupoAnular.aAnu = New List(Of vAnular)(elGrupoAnular.aAnu)
        nMaxColTramas = MaxColTramas

    End Sub
    Public Shared Function Instance(ByVal AnularesPozo As List(Of vAnulares), ByVal elAnularSel As Integer, ByVal MaxColTramas As Integer) As frmAnularSel

        ' An existing, undisposed form is returned as it is, so the arguments of this call are
        ' ignored in that case.
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then ChildInstance = New frmAnularSel(AnularesPozo, elAnularSel, MaxColTramas)
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function
    Private Sub Establecer_Idioma()
        Dim res_man As Resources.ResourceManager     'declare Resource manager to access to specific cultureinfo
        Dim cul As Globalization.CultureInfo     'declare culture info
        ' Any failure while reading resources or building the culture goes to idiomaError instead
        ' of stopping Load; elToolTip must already exist, which Load ensures.
        Try
            ' The leading "&" makes the first letter an access key.
            btnAceptar_1.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR
            btnAceptar_0.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_CANCELAR
            elToolTip.SetToolTip(btnAceptar_1, funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(btnAceptar_0, funGene.funDeclara.APLI_GENE_ITEM_CANCELAR)

            res_man = New Resources.ResourceManager(GetType(frmAnularSel))
            cul = New Globalization.CultureInfo(sIdioma)
            ' The UI culture is switched before GetString, so the resources come from the sIdioma
            ' culture.
            Threading.Thread.CurrentThread.CurrentUICulture = cul       'change the CurrentUICulture
            'get resource.
            Me.Text = res_man.GetString("titulo") & ": " & funGene.funDeclara.APLI_GENE_ITEM_PREPOSI_DESDE & " " & elGrupoAnular.nDesde.ToString & " " & funGene.funDeclara.APLI_GENE_ITEM_PREPOSI_HASTA & " " & elGrupoAnular.nHasta.ToString
            lblInfo.Text = res_man.GetString("lblInfo") & ": " & nMaxColTramas.ToString
            chkMismaTrama.Text = res_man.GetString("chkMismaTrama")

        Catch
            funGene.funDeclara.idiomaError(sIdioma)
        End Try
    End Sub
 
    ''' <summary>
    ''' Accept is enabled only after some change, so opening and accepting at once is not possible.
    ''' </summary>
    Public Function DaButi() As Boolean
        DaButi = bHayCambios
        btnAceptar_1.Enabled = DaButi

    End Function
    Private Sub iniFormu()
        ' The checkbox state starts from the group's stored value; bHayCambios is cleared after
        ' painting, so the initial paint does not count as a change.
        bIsoTrama = elGrupoAnular.bIsoTra
        pintaAnulares()
        bHayCambios = False
        bHayCambioEnTramo = False
    End Sub
    Public Sub pintaAnulares()
        Dim etiq() As Label
        Dim iii As Integer
        Dim elAnularIN As vAnular
        Dim graf As Graphics
        Dim nAnu As Integer
        Dim DimLim As Single
        Dim PosDimAct As Integer
        Dim AnchoInfo As Integer
        Dim PosTxt As Integer
        Dim indi As Integer
        Dim nAnchFin As Integer
        Dim ANCHO As Integer
        Dim j As Integer

        nAnu = elGrupoAnular.nNumAnu
        ' The last ring's outer dimension is the scale reference, so that ring fills the panel
        ' width.
        DimLim = (elGrupoAnular.aAnu(nAnu - 1).nDimExt)
        nAnchFin = 0
        AnchoInfo = 20
        ' Labels 0..nAnu-1 sit on the left side of each ring, and labels 100+i sit on the right
        ' side of ring i.
        ReDim etiq(100 + nAnu - 1)
        graf = getGraphicsObject(panDiam)
        ReDim misPic(nAnu - 1)
        ' Old panels and labels are removed from the highest index down, so each removal leaves
        ' the indices still to visit unchanged.
        For j = panAnulares.Controls.Count - 1 To 0 Step -1
            If TypeOf panAnulares.Controls(j) Is Panel Or TypeOf panAnulares.Controls(j) Is Label Then
                panAnulares.Controls.Remove(panAnulares.Controls(j))
            End If
        Next
        For iii = 0 To nAnu - 1
            elAnularIN = elGrupoAnular.aAnu(iii)
            ' For example, a panel 300 wide, DimLim 12 and nDimExt 8 give ANCHO = floor(8*300/12)
            ' = 200 and PosDimAct = round(100/2) = 50.
            ANCHO = (Math.Floor(elAnularIN.nDimExt * panAnulares.Width / DimLim))
            PosDimAct = Math.Round((panAnulares.Width - ANCHO) / 2)
            misPic(iii) = New Panel
            ' The 1-based suffix is what misPic_MouseClick turns back into a list index with
            ' getIndex minus one.
            misPic(iii).Name = "misPic_" & (iii + 1).ToString
            misPic(iii).SetBounds(PosDimAct, 0, ANCHO, panAnulares.Height)
            misPic(iii).BorderStyle = BorderStyle.FixedSingle
            misPic(iii).Tag = elAnularIN
            ' With same-pattern on, every ring shows as selected whatever its own flag is.
            If elAnularIN.bFlag Or bIsoTrama Then
                misPic(iii).BackColor = colorSel
            Else
                misPic(iii).BackColor = colorNoSel
            End If
            panAnulares.Controls.Add(misPic(iii))
            ' Each wider ring goes behind the ones already added, so inner rings stay visible and
            ' clickable on top.
            misPic(iii).SendToBack()
            AddHandler misPic(iii).MouseClick, AddressOf misPic_MouseClick
            etiq(iii) = New Label
            etiq(iii).Name = "et_" & iii.ToString
            etiq(iii).AutoSize = False
            etiq(iii).Width = AnchoInfo
            etiq(iii).Height = AnchoInfo
            etiq(iii).Font = New Font("Arial", 9, FontStyle.Bold)
            etiq(iii).Text = (iii + 1).ToString
            etiq(iii).TextAlign = ContentAlignment.MiddleCenter
            If iii = 0 Then
                PosTxt = Math.Round((panAnulares.Width - etiq(iii).Width) / 2)
            Else
                ' ANCHO - nAnchFin is the width added since the previous ring, split into two side
                ' bands. A quarter of it centres the label in the left band: with a previous width
                ' of 200, a current width of 260 and Left 20, the label is centred at 20 + 60/4 =
                ' 35.
                PosTxt = Math.Round(misPic(iii).Left + (ANCHO - nAnchFin) / 4 - etiq(iii).Width / 2)
            End If
            etiq(iii).Left = PosTxt
            etiq(iii).Top = misPic(iii).Top + etiq(iii).Height
            etiq(iii).ForeColor = Color.DarkBlue
            panAnulares.Controls.Add(etiq(iii))
            etiq(iii).BringToFront()
            ' Writes the ring's outer dimension on panDiam, aligned with the ring's left edge.
            pintaTexto(graf, misPic(iii).Left, 10, elAnularIN.nDimExt.ToString, panDiam.Font, Color.Blue, AlineacionesTexto.CR, 0, True)
            If iii > 0 Then
                indi = 100 + iii
                etiq(indi) = New Label
                etiq(indi).Name = "et_" & indi.ToString
                etiq(indi).AutoSize = False
                etiq(indi).Width = AnchoInfo
                etiq(indi).Height = AnchoInfo
                etiq(indi).Font = New Font("Arial", 9, FontStyle.Bold)
                etiq(indi).Text = (iii + 1).ToString
                etiq(indi).TextAlign = ContentAlignment.MiddleCenter
                ' Mirrors the left label into the right-hand band, measured back from the panel's
                ' right edge.
                PosTxt = Math.Round(misPic(iii).Left + misPic(iii).Width - (ANCHO - nAnchFin) / 4 - etiq(indi).Width / 2)
                etiq(indi).Left = PosTxt
                etiq(indi).Top = misPic(iii).Top + etiq(indi).Height
                etiq(indi).ForeColor = Color.DarkBlue
                panAnulares.Controls.Add(etiq(indi))
                etiq(indi).BringToFront()
            End If

            ' Keeps this width for the next ring's band calculation.
            nAnchFin = ANCHO
        Next
    End Sub
 
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar_1.Click, btnAceptar_0.Click

        Dim bCerrarYa As Boolean
        Dim elbtn As Button
        Dim indexAcep As Integer
        Dim Flag As Integer
        Dim elAnularOut As vAnular
        Dim iAnu As Integer

        elbtn = CType(sender, Button)
        indexAcep = getIndex(elbtn.Name)
        bCerrarYa = True
        bOtraVezNo = False
        If indexAcep = 1 Then

            ' If nothing changed, the form stays open and bOtraVezNo blocks a close.
            bCerrarYa = DaButi() ' me meten mano en los parametros del tramo se valida
            If bCerrarYa Then
                elGrupoAnular.bIsoTra = bIsoTrama
                For iAnu = elGrupoAnular.nNumAnu - 1 To 0 Step -1
                    ' Verificamos tipo
                    elAnularOut = elGrupoAnular.aAnu(iAnu)
                    ' CInt of True is -1 in VB, so any non-zero value means the panel was
                    ' selected.
                    Flag = CInt(misPic(iAnu).BackColor = colorSel)
                    elAnularOut.bFlag = (Flag <> 0)

                    elGrupoAnular.aAnu(iAnu) = elAnularOut
                Next

                bCerrarForm = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                bOtraVezNo = True
                Exit Sub
            End If
        Else
            ' Cancel writes no flags back; it only marks the close as allowed.
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Hide()

    End Sub
 
    Private Sub chkMismaTrama_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMismaTrama.CheckedChanged

    End Sub

    Private Sub chkMismaTrama_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMismaTrama.Click
        Dim elColor As Color
        Dim iiAnu As Integer
        Dim indUltAnu As Integer
        Dim elAnuTra As vAnular
        If bMeMeto Then
            ' Checking the box does not change bFlag, and the repaint shows all rings pink through
            ' bIsoTrama. Unchecking clears every bFlag, so all rings repaint grey.
            elColor = If(chkMismaTrama.Checked, colorSel, colorNoSel)
            bIsoTrama = chkMismaTrama.Checked
            indUltAnu = elGrupoAnular.nNumAnu - 1
            For iiAnu = 0 To indUltAnu

                misPic(iiAnu).BackColor = elColor
                If Not (bIsoTrama) Then
                    elAnuTra = GrupoAnular.aAnu(iiAnu)
                    elAnuTra.bFlag = False
                    GrupoAnular.aAnu(iiAnu) = elAnuTra
                End If
            Next
            bHayCambios = True
            bHayCambioEnTramo = True
            DaButi()
            pintaAnulares()
        End If
    End Sub

    Private Sub frmAnularSel_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing after a refused Accept is cancelled.
        If bOtraVezNo Then
            e.Cancel = True
        Else
            If Not bCerrarForm Then
                ' The close box is routed through Cancel, which sets DialogResult and hides the
                ' form, while e.Cancel stops the form from being disposed.
                btnAceptar_Click(btnAceptar_0, New System.EventArgs())
                e.Cancel = True
            End If
        End If
    End Sub
 
    Private Sub frmAnularSel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.elToolTip = New ToolTip
        sIdioma = funGene.funDeclara.IdiomaDeLaLibreria
        Establecer_Idioma()
        With Me
            ' Only X and Y are specified, so the zero width and height are ignored and the form is
            ' centred on the primary screen.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
        End With
        iniFormu()
        bMeMeto = True
        ' iniFormu has cleared bHayCambios, so this call disables Accept.
        Me.DaButi()
    End Sub

    Private Sub frmAnularSel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If bMeMeto Then
            pintaAnulares()
        End If
    End Sub
 
    Private Sub misPic_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim index As Integer
        Dim pic As Panel
        pic = CType(sender, Panel)
        index = getIndex(pic.Name)
        Dim elAnular As vAnular
        elAnular = GrupoAnular.aAnu(index - 1)


        ' The toggle is driven by the current colour. With same-pattern on, the repaint below
        ' turns the panel pink again even when its flag was cleared.
        If pic.BackColor = colorSel Then
            pic.BackColor = colorNoSel
            elAnular.bFlag = False
        Else
            pic.BackColor = colorSel
            elAnular.bFlag = True
        End If
        GrupoAnular.aAnu(index - 1) = elAnular

        bHayCambios = True
        bHayCambioEnTramo = True
        DaButi()
        ' All panels are rebuilt from the flags, so the panel clicked here is replaced.
        pintaAnulares()

    End Sub
 
End Class

Imports funGene
Imports funGDI
Imports funCapas

Imports System
Imports System.Drawing
Imports System.Windows.Forms
''' <summary>
''' Floating edit toolbar. Buttons are built from aToolTip and aRecursos, and each click raises
''' BotonPulsado with code nOpc * 100 + button index.
''' </summary>
Public Class frmHerraCapaEdi
#Region "Variables privadas"
    ''' <summary>
    ''' Only one live toolbar. Instance reuses it until it is disposed.
    ''' </summary>
    Private Shared ChildInstance As frmHerraCapaEdi = Nothing
    Private nOpc As Integer
    Private oBotonPer() As braraZo.ctlBotonPer
    Private oMalla As braraZo.Grid
    Private _miVista As System.Windows.Forms.Form
    Private _miCapa As clsCapa
    Private aToolTip() As String
    Private aRecursos() As Bitmap
    Private nFilas As Integer
    Private nColus As Integer
    Private bDescartarCambios As Boolean = False
#End Region
    'Evento lanzado cuando se pulse un botón. Se envía el número de opción que devuelve
    Public Event BotonPulsado(ByVal numBoton As Integer)
#Region "Propiedades"
    Public ReadOnly Property DescartaCambios() As Boolean
        Get
            Return bDescartarCambios
        End Get
    End Property
    Public ReadOnly Property Opcion() As Integer
        Get
            Return nOpc
        End Get
    End Property
#End Region
#Region "Constructor y sobrecarga"
    Public Sub New(ByVal nOpcion As Integer, ByVal oVista As System.Windows.Forms.Form, _
                   ByVal miCapa As clsCapa, _
                   ByVal aToolTip() As String, ByVal aRecursos() As Bitmap, _
                   ByVal nFilas As Integer, ByVal nColus As Integer)

        nOpc = nOpcion

        _miVista = oVista
        _miCapa = miCapa

        ' Llamada necesaria para el diseñador.
        Me.InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.aToolTip = aToolTip
        Me.aRecursos = aRecursos
        Me.nFilas = nFilas
        Me.nColus = nColus

    End Sub
    ''' <summary>
    ''' While an undisposed instance exists, every argument is ignored and the existing form, with
    ''' its original layer and options, is returned.
    ''' </summary>
    Public Shared Function Instance(ByVal nOpcion As Integer, ByVal oVista As System.Windows.Forms.Form, _
                                    ByVal miCapa As clsCapa, _
                                    ByVal aToolTip() As String, ByVal aRecursos() As Bitmap, _
                                    ByVal nFilas As Integer, ByVal nColus As Integer) As frmHerraCapaEdi

        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmHerraCapaEdi(nOpcion, oVista, miCapa, aToolTip, aRecursos, nFilas, nColus)

        End If
        'en cualquier caso ponemos el formulario en primer plano, 
        'no haga falta que lo saquemos fuera
        ChildInstance.BringToFront()
        Instance = ChildInstance
    End Function

#End Region
#Region "Funciones públicas"

    ''' <summary>
    ''' The parameter hides the nOpc field and is a position in oBotonPer. It needs Load to have run
    ''' first. Clicking an already selected button does nothing.
    ''' </summary>
    Public Sub cambiaBoton(ByVal nOpc As Integer)
        ctlBoton_Click(oBotonPer(nOpc), New EventArgs)
    End Sub
#End Region
#Region "Funciones privadas"
    'Pide confirmación si la capa ha cambiado y ofrece grabarla
    Private Function capaGrabada() As Boolean
        ' OkCancel (1) Or AbortRetryIgnore (2) gives 3, the YesNoCancel buttons, so the Yes, No
        ' and Cancel results are what arrive here. Returns True when the user says No or the save
        ' succeeds.
        capaGrabada = True

        If _miCapa.HayCambios() Then
            Select Case MsgBox("La capa " & _miCapa.Nombre & " ha cambiado." & Chr(13) & Chr(10) & "¿Guardamos los cambios?", MsgBoxStyle.OkCancel Or _
                      MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Critical Or _
                      MsgBoxStyle.Question, "Guardar archivo")

                Case MsgBoxResult.Yes
                    If _miCapa.ficheroCapaEscribe() Then
                    Else
                        'No ha habido éxito en la grabación
                        capaGrabada = False
                    End If
                Case MsgBoxResult.No
                    'No grabamos la capa

                Case MsgBoxResult.Cancel
                    'Resulta que no queremos salir sin más
                    capaGrabada = False

                Case Else
                    'No tratamos

            End Select

        End If

    End Function

    ''' <summary>
    ''' Size is copied from ctlBoton_0 so every button matches the designer template. The caller
    ''' sets the position.
    ''' </summary>
    Private Function creaBoton(ByVal nIndex As Integer) As braraZo.ctlBotonPer
        creaBoton = New braraZo.ctlBotonPer

        creaBoton.Name = "ctlBoton_" & nIndex
        creaBoton.Text = ""
        creaBoton.SetBounds(0, 0, ctlBoton_0.Width, ctlBoton_0.Height)
        creaBoton.Visible = True
        creaBoton.TabStop = True
        creaBoton.Index = nIndex
        creaBoton.BackgroundImageLayout = ImageLayout.Center
        creaBoton.Gradiente = funRelleno.tipoGradiente.Vertical

    End Function

    Private Sub ctlBoton_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim nOp As Integer
        Dim miBoton As braraZo.ctlBotonPer = sender

        ' An already selected button returns early, so clicking it again neither reruns its option
        ' nor raises BotonPulsado.
        If miBoton.Name = "" Or miBoton.Seleccionado Then Exit Sub

        'Todos los botones pasan a modo no pulsado
        Dim oControl As Control

        For Each oControl In oMalla.Controls
            If TypeOf oControl Is braraZo.ctlBotonPer Then
                CType(oControl, braraZo.ctlBotonPer).Seleccionado = False

            End If
        Next

        'El que ha reccionado será el pulsado
        miBoton.Seleccionado = True

        ' Example: nOpc 0 and Index 2 give 2 (finish editing). nOpc 3 and Index 1 give 301, which
        ' is not handled here but is still raised.
        nOp = nOpc * 100 + miBoton.Index
        Me.Text = ToolTip1.GetToolTip(miBoton)
        ' Repaints so the new selection and title show before a save that may take time.
        Me.Refresh()

        'Ejecuta la opción
        Select Case nOp
            Case 1  'Grabar capa
                _miCapa.ficheroCapaEscribe()

            Case 2  'Fin de edición
                ' Close runs FormClosing, which may ask to save. BotonPulsado(2) is raised only
                ' after Close returns, and not at all when the prompt kept the form open.
                Me.Close()
                If Not Me.IsDisposed Then Exit Sub

            Case Else

        End Select

        'Lanza el evento de botón pulsado
        RaiseEvent BotonPulsado(nOp)

    End Sub
    Private Sub ctlBoton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim nOrd As Integer
        Dim miBoton As braraZo.ctlBotonPer = sender

        If miBoton.Name = "" Then Exit Sub

        nOrd = miBoton.Index
        oMalla.GlowColor = Color.YellowGreen
        oMalla.GlowStartPoint = New Point(miBoton.Location.X, miBoton.Location.Y)
        oMalla.GlowStyle = braraZo.Grid.GlowStyles.ReflexionLinealCentral_Vertical

    End Sub
    Private Sub ctlBoton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim nOrd As Integer
        Dim miBoton As braraZo.ctlBotonPer = sender

        If miBoton.Name = "" Then Exit Sub

        nOrd = miBoton.Index

        oMalla.GlowStyle = braraZo.Grid.GlowStyles.Ninguno

    End Sub
#End Region
#Region "Eventos"
    Private Sub frmHerraCapaEdi_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' The close is cancelled, and editing goes on, when the user chose Cancel or the save
        ' failed; DescartaCambios is then True.
        If nOpc = 0 And _miCapa.HayCambios() Then
            bDescartarCambios = Not capaGrabada()
            e.Cancel = bDescartarCambios
        End If
    End Sub
    ''' <summary>
    ''' aRecursos needs at least as many entries as aToolTip. nColus must not be 0 when there is
    ''' more than one button.
    ''' </summary>
    Private Sub frmHerraCapaEdi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim nAlt As Integer
        Dim miBoton As braraZo.ctlBotonPer

        nAlt = ctlBoton_0.Height
        Me.Grid0.Visible = True
        Me.Grid0.numFilas = nFilas
        Me.Grid0.numColus = nColus

        'Genera los botones 
        ReDim oBotonPer(aToolTip.GetUpperBound(0))
        Dim j As Integer = 0
        For n As Integer = 0 To aToolTip.GetUpperBound(0)
            If n = 0 Then
                miBoton = Me.ctlBoton_0
            Else
                miBoton = creaBoton(j)
                ' j equals n here. Example: nAlt 30, nColus 2, j 3 gives Left 5 + 32 * 1 = 37 and
                ' Top 37. j 0 would give (5, 5), the template's place.
                miBoton.Left = 5 + (nAlt + 2) * (j Mod nColus)
                miBoton.Top = 5 + (nAlt + 2) * (j \ nColus)
                Grid0.Controls.Add(miBoton)

            End If
            ToolTip1.SetToolTip(miBoton, aToolTip(n))
            miBoton.BackgroundImage = aRecursos(n)
            miBoton.Enabled = True
            oBotonPer(j) = miBoton
            j += 1
            miBoton = Nothing
        Next
        For n As Integer = 0 To j - 1
            ' Handlers are added here for every button, ctlBoton_0 included, because none use
            ' Handles.
            AddHandler oBotonPer(n).Click, New EventHandler(AddressOf Me.ctlBoton_Click)
            AddHandler oBotonPer(n).MouseEnter, New EventHandler(AddressOf Me.ctlBoton_MouseEnter)
            AddHandler oBotonPer(n).MouseLeave, New EventHandler(AddressOf Me.ctlBoton_MouseLeave)
        Next

        'Presenta la línea de botones
        oMalla = Grid0
        oMalla.Location = New Point(0, 0)
        ' Grid height plus the window's non-client height, so the grid fits the client area
        ' exactly.
        nAlt = oMalla.ClientSize.Height + (Me.Height - Me.ClientSize.Height)
        Me.Width = oMalla.Width + (Me.Width - Me.ClientSize.Width) 'Esto son los margenes 
        Me.Height = nAlt
        oMalla.Left = (Me.ClientSize.Width - oMalla.Width) \ 2
        ' Must follow the oMalla assignment, because the click loops over oMalla.Controls. This
        ' selects the first button and raises its code.
        ctlBoton_Click(oBotonPer(0), e)

    End Sub
#End Region
End Class

''' <summary>
''' Modal dialog that shows a series name and an RTF note and lets the user set a data count, a
''' model number and, optionally, a differentiation level. The constructor clamps the incoming
''' values, Load localizes the captions and fills the controls, and OK normalizes and checks the
''' entries before copying the control values back into the fields that the read-only properties
''' expose. Both buttons hide the form instead of closing it, so the caller can read DialogResult
''' and the properties afterwards. Closing the window any other way is routed through the cancel
''' path.
''' </summary>
Public Class frmArma
    Inherits braraZo.ctlFormRelleno

#Region "Declaraciones"
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '************** declaraciones de FORMULARIO ***********
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private bMeMeto As Boolean
    ''' <summary>
    ''' Set only by the button handler, so FormClosing can tell a button-driven close from the
    ''' window being closed directly.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private _miProyecto As clsProyectoTrasero
    Private _laSerie As clsSerieDatosTempo
    Private sTexto As String
    Private nTope1 As Int32
    Private nTope3 As Int32
    Private nModelo As Int32
    Private nDatos As Int32
    ''' <summary>
    ''' A value of &amp;HFF means no differentiation level is offered; any smaller value is the
    ''' upper limit of its spinner.
    ''' </summary>
    Private nDifer As Byte
    ' para control de contenedores de idiomas
    Private sIdioma As String = "es-ES"
#End Region

#Region "Metodos"
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '************* Procedimientos FORMULARIO **************
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub Establecer_Idioma()
        ' si no hay textos que cargar...
        Try
            Me.BAceptar_1.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_ACEPTAR
            Me.BAceptar_0.Text = "&" & funGene.funDeclara.APLI_GENE_ITEM_CANCELAR

            Dim ResourceManager = _
                New System.Resources.ResourceManager(GetType(frmArma))
            Dim culturaActual = New System.Globalization.CultureInfo(sIdioma)
            ' The UI culture must be set before the GetString calls, so the lookups resolve
            ' against sIdioma rather than the previous thread culture.
            System.Threading.Thread.CurrentThread.CurrentUICulture = culturaActual

            Me.Text = ResourceManager.GetString("titulo")

            Me.lblRotulo_0.Text = ResourceManager.GetString("nombre")
            Me.Label1.Text = ResourceManager.GetString("rotulo1")
            ' This caption comes from a shared constant, not from the form's resources.
            Me.lblRotulo_2.Text = funDeclara.APLI_TRASERO_DIFERENCIA
            Me.Label3.Text = ResourceManager.GetString("rotulo3")
        Catch ex As Exception
            ' Any failure while loading the texts is reported for the requested language, and the
            ' remaining captions are left as they are.
            funGene.funDeclara.idiomaError(sIdioma)
        End Try
    End Sub
#End Region

#Region "Properties"
    ReadOnly Property Diferenciacion() As Byte
        Get
            Return Me.nDifer
        End Get
    End Property

    ReadOnly Property Modelo() As Int32
        Get
            Return Me.nModelo
        End Get
    End Property

    ReadOnly Property NumDatos() As Int32
        Get
            Return Me.nDatos
        End Get
    End Property
#End Region

#Region "Procedimientos"
    Public Sub New(ByVal eseProyecto As clsProyectoTrasero, _
                   ByVal esaSerie As clsSerieDatosTempo, _
                   ByVal elTexto As String, _
                   ByVal Modelo As Int32, _
                   ByVal TopeModelo As Int32, _
                   ByVal Datos As Int32, _
                   ByVal TopeValor As Int32, _
                   Optional ByVal Difer As Byte = &HFF)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _miProyecto = eseProyecto
        _laSerie = esaSerie

        sTexto = elTexto
        nTope1 = TopeValor
        ' Clamps the count to between 1 and TopeValor; with TopeValor 50, Datos 0 becomes 1 and
        ' Datos 80 becomes 50.
        nDatos = funGene.funMates.fMax(1, funGene.funMates.fMin(Datos, nTope1))
        nTope3 = TopeModelo
        nModelo = funGene.funMates.fMax(1, funGene.funMates.fMin(Modelo, nTope3))
        ' With the default &HFF, the differentiation controls stay hidden in Load.
        nDifer = Difer

    End Sub

    Public Function DaButi() As Boolean
        Dim bDevuelve As Boolean = True

        ' The OK button is enabled only while both the model and the count lie in the closed
        ' ranges from 1 to their caps.
        If Not funGene.funMates.InterCerrado(1, nModelo, nTope3) OrElse _
            Not funGene.funMates.InterCerrado(1, nDatos, nTope1) Then
            bDevuelve = False
        End If
        Me.BAceptar_1.Enabled = bDevuelve


        DaButi = bDevuelve
    End Function

    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles BAceptar_0.Click, BAceptar_1.Click

        Dim iBoton As Control = CType(sender, Button)
        ' The index taken from the button's name picks the branch: 1 confirms and any other value
        ' cancels.
        Dim idxBoton As Int32 = funGene.funMisce.getIndex(iBoton.Name)

        ' el boton cancelar siempre tiene valor 0 
        Dim bBien As Boolean = True
        If idxBoton = 1 Then
            ' Normalizes the typed count first, so the range check and the Val below see the
            ' clamped text.
            txtDatos_1_LostFocus(txtDatos_1, System.EventArgs.Empty)
            bBien = Me.DaButi()
            If Not bBien Then
                Exit Sub
            End If

            nDatos = Val(txtDatos_1.Text)
            nModelo = Me.NumericUpDown_1.Value
            ' The spinner value is read even when it is hidden, in which case it holds whatever it
            ' was last given.
            nDifer = Me.NumericUpDown_2.Value

            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        ' Hiding keeps the form and its fields alive for the caller to read through the
        ' properties.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Runs on every close; if no button has set bCerrarForm, it acts as a Cancel click.
    ''' </summary>
    Private Sub frmArma_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' ecpecial para que no se cancele el formulario cuando no debe serlo
        If Not bCerrarForm Then BAceptar_Click(BAceptar_0, New System.EventArgs)
    End Sub

    Private Sub frmArma_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.sIdioma = funDeclara.IdiomaDeLaLibreria
        Me.Establecer_Idioma()

        With Me
            ' Centres the form on the primary screen, changing only its location.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - .Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - .Height) \ 2, 0, 0, Windows.Forms.BoundsSpecified.Location)
        End With

        Dim bDifer As Boolean = nDifer < &HFF

        Me.txtDatos_0.ReadOnly = True


        Me.txtDatos_0.Text = Me._laSerie.Nombre
        Me.txtNotas.Rtf = Me.sTexto

        Me.txtDatos_1.Text = Me.nDatos.ToString

        Me.NumericUpDown_1.Minimum = 1
        Me.NumericUpDown_1.Maximum = Me.nTope3
        ' The spinner's range is set before its value, so that the value lies inside the range and
        ' is accepted.
        Dim val2 As Int32 = funGene.funMates.fMax(1, funGene.funMates.fMin(nModelo, Me.nTope3))
        Me.NumericUpDown_1.Value = val2

        ' cargar los valores de la diferenciacion
        If bDifer Then
            Me.lblRotulo_2.Visible = True
            Me.NumericUpDown_2.Visible = True
            Me.NumericUpDown_2.Increment = 1
            Me.NumericUpDown_2.Minimum = 0
            ' Example: Difer 3 gives choices 0 to 3, starting at 0.
            Me.NumericUpDown_2.Maximum = Me.nDifer
            Me.NumericUpDown_2.Increment = 1
            Me.NumericUpDown_2.Value = 0
        Else
            Me.lblRotulo_2.Visible = False
            Me.NumericUpDown_2.Visible = False
        End If

        ' Sets the initial enabled state of OK from the clamped starting values.
        Me.DaButi()
    End Sub

#Region "Otros Metodos"
    Private Sub txtDatos_1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_1.KeyPress

        ' Lets only digit keys through to the count box.
        e = funGene.funValidaTeclas.limitaTeclas(sender, e, funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros, "")

    End Sub

    Private Sub txtDatos_1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.LostFocus
        Dim MiTexto As Windows.Forms.TextBox = CType(sender, Windows.Forms.TextBox)
        ' solamente numeros entre 1 y nTope1
        Dim d As Int32 = Val(MiTexto.Text)
        ' Example: empty text or "0" becomes 1, and "999" with a cap of 100 becomes 100.
        d = funGene.funMates.fMax(1, funGene.funMates.fMin(d, nTope1))
        MiTexto.Text = d
    End Sub
#End Region



#End Region

End Class

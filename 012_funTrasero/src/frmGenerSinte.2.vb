' A modal dialog shows a series name read-only and lets the user choose two integers, which the
' caller reads back through NumDatos and NumArmos. The constructor stores the project, the series
' and both starting values. Load sets the UI language, then sets up the two spinners from those
' values. A button click copies the spinner values only on accept, sets DialogResult and hides the
' form. FormClosing sends any close not started by a button through the cancel path.
Imports funGene

Public Class frmGenerSinte
    Inherits braraZo.ctlFormRelleno
    Dim bMeMeto As Boolean
    ''' <summary>
    ''' Set once a button has handled the close, so FormClosing does not run the cancel path a
    ''' second time.
    ''' </summary>
    Dim bCerrarForm As Boolean = False

    Dim _miProyecto As clsProyectoTrasero
    Dim _laSerie As clsSerieDatosTempo
    Dim nValor3 As Integer = 0
    Dim nValor4 As Integer
    Dim sIdioma As String = "es-ES"

    Private Sub Establecer_Idioma()
        Try
            Me.BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            Me.BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            '/// idiomas
            Dim MiResourceManager As New Resources.ResourceManager(GetType(frmGenerSinte))
            ' The thread's UI culture must be set before the GetString calls so that each lookup
            ' uses the culture in sIdioma.
            System.Threading.Thread.CurrentThread.CurrentUICulture = _
               New Globalization.CultureInfo(sIdioma)


            Me.Text = MiResourceManager.GetString("titulo")
            Me.Label3.Text = MiResourceManager.GetString("rotulo1")
            Me.Label1.Text = MiResourceManager.GetString("rotulo2")
            Me.lblRotulo_0.Text = MiResourceManager.GetString("nombre")
        Catch ex As Exception
            ' Any failure while setting the culture or reading the texts is passed to idiomaError
            ' with the culture name.
            idiomaError(sIdioma)
        End Try

    End Sub
    Public ReadOnly Property NumDatos() As Integer
        Get
            ' Returns the constructor value until OK is pressed, and the chosen spinner value
            ' after that; Cancel leaves the constructor value.
            NumDatos = nValor3
        End Get
    End Property
    Public ReadOnly Property NumArmos() As Integer
        Get
            NumArmos = nValor4
        End Get
    End Property

    Public Sub New(ByVal eseProyecto As clsProyectoTrasero, ByVal esaSerie As clsSerieDatosTempo, _
                   ByVal Valor3 As Integer, ByVal Valor4 As Integer)
        InitializeComponent()
        _miProyecto = eseProyecto
        _laSerie = esaSerie
        nValor3 = Valor3
        nValor4 = Valor4
    End Sub
    Public Function DaButi() As Boolean
        DaButi = True

        Me.BAceptar_1.Enabled = True
    End Function
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
                BAceptar_0.Click , BAceptar_1.Click
        Dim Index As Integer = getIndex(CType(sender, System.Windows.Forms.Button).Name)
        Dim bHayDat As Boolean = True

        Select Case Index
            Case 1
                bHayDat = DaButi()
                If Not bHayDat Then Exit Sub

                nValor3 = Me.NumericUpDown_1.Value()
                nValor4 = Me.NumericUpDown_2.Value()
                DialogResult = System.Windows.Forms.DialogResult.OK
            Case Else
                DialogResult = System.Windows.Forms.DialogResult.Cancel
        End Select

        bCerrarForm = True
        ' The form is hidden, not disposed, so the caller can still read NumDatos and NumArmos
        ' afterwards.
        Me.Hide()
    End Sub

    Private Sub frmGenerSinte_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing from the window's close box runs the cancel branch through BAceptar_0, so
        ' DialogResult becomes Cancel.
        If Not bCerrarForm Then BAceptar_Click(BAceptar_0, New System.EventArgs())
    End Sub

    Private Sub frmGenerSinte_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim nValor As Integer

        sIdioma = funDeclara.IdiomaDeLaLibreria
        Establecer_Idioma()

        Me.CenterToScreen()
        Me.txtDatos_0.ReadOnly = True
        Me.txtDatos_0.Text = _laSerie.Nombre()

        Me.NumericUpDown_1.Minimum = 1
        Me.NumericUpDown_1.Maximum = 1000000

        ' Clamps the starting value into the spinner range before it is assigned, because a Value
        ' outside Minimum..Maximum throws; 0 becomes 1 and 2,000,000 becomes 1,000,000.
        nValor = fMax(1, fMin(nValor3, 1000000))
        Me.NumericUpDown_1.Value = nValor
        Me.NumericUpDown_1.Increment = 1

        Me.NumericUpDown_2.Minimum = 0
        ' The starting value is also the upper limit, so the user can only keep or lower it; 5
        ' gives a range of 0..5 with 5 selected.
        Me.NumericUpDown_2.Maximum = nValor4

        nValor = fMax(0, fMin(nValor4, nValor4))
        Me.NumericUpDown_2.Value = nValor
        Me.NumericUpDown_2.Increment = 1


        DaButi()
    End Sub
End Class

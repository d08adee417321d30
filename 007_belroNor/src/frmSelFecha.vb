' A modal date picker restricted to one calendar year, with accept and cancel buttons. The
' constructor fixes the year range and the starting day, and Load applies the language texts and
' centres the form. Both buttons share one click handler, which sets DialogResult and hides the
' form. Closing the window any other way goes through the cancel branch, and callers then read the
' chosen day through Fecha.
Imports System.Windows.Forms
Imports funGene
Imports funTrasero
Public Class frmSelFecha : Inherits braraZo.ctlFormRelleno

#Region "Declaraciones"
    Private bMeMeto As Boolean 'Para evitar que entre dos veces en el activate
    Private bCerrarForm As Boolean = False  'Para que se cierre utilizano el botón
    Private bHayCambios As Boolean 'Variable que guarda si ha habido cambios
    Private elToolTip As System.Windows.Forms.ToolTip
#End Region

#Region "Idioma"
    Dim sIdioma As String = "es-ES"
    Private Sub Establecer_Idioma()
        Try

            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            elToolTip.SetToolTip(BAceptar_1, APLI_GENE_ITEM_ACEPTAR)
            elToolTip.SetToolTip(BAceptar_0, APLI_GENE_ITEM_CANCELAR)

            Dim rm As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSelFecha))

            ' The UI culture is set before rm.GetString, so the title comes from the resources for
            ' sIdioma; any failure in this method is handed to idiomaError.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            Me.Text = rm.GetString("titulo")


            'Labels
            lblFecha_1.Text = APLI_TRASERO_ITEM_FECHA.ToUpperFirst


        Catch

            idiomaError(sIdioma)

        End Try
    End Sub
#End Region


#Region "Propiedades"
    Public ReadOnly Property Fecha() As Date
        Get
            Fecha = Me.DateTimePicker_1.Value
        End Get
    End Property
#End Region


#Region "New"


    Public Sub New(ByVal nAgnus As Integer)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        nAgnus = fMax(1950, fMin(nAgnus, Now.Year))
        DateTimePicker_1.MinDate = New Date(nAgnus, 1, 1)
        DateTimePicker_1.MaxDate = New Date(nAgnus, 12, 31)

        ' Today's month and day are kept, with the day capped at the length of that month, so 29
        ' February carried to 2023 becomes 28 February 2023, inside Min/MaxDate.
        DateTimePicker_1.Value = New Date(nAgnus, Now.Month, Math.Min(Now.Day, Date.DaysInMonth(nAgnus, Now.Month)))

    End Sub
#End Region


#Region "Métodos"
    ''' <summary>
    ''' DaButi
    ''' Desactiva los botones en función de las capacidades
    ''' </summary>
    Public Function DaButi() As Boolean
        DaButi = True
        ' As shown, the result is always True, so the accept button is enabled and the accept path
        ' never stops here.
        BAceptar_1.Enabled = DaButi


    End Function

    Private Sub iniFormu()
        bHayCambios = False
    End Sub

#End Region


#Region "Eventos clicks"
    Private Sub BAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click

        Dim miZoe As Button = sender
        ' getIndex turns the button name into the number tested below: 1 takes the accept branch,
        ' anything else the cancel branch.
        Dim nn As Integer = getIndex(miZoe.Name)
        Dim bSalgo As Boolean = True
        Select Case nn
            Case 1 'Aceptar
                bSalgo = DaButi()
                If bSalgo = False Then Exit Sub
                ' The flag stops FormClosing from running the cancel branch again.
                bCerrarForm = True
                Me.DialogResult = DialogResult.OK
            Case Else
                If bHayCambios Then
                    If MessageBox.Show(APLI_GENE_AVISO93 & "." & vbCrLf & APLI_GENE_AVISO94, APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                        ' Answering No to the discard prompt reroutes the cancel into an accept.
                        BAceptar_Click(BAceptar_1, e)
                        Exit Sub
                    End If
                End If

                bCerrarForm = True
                Me.DialogResult = DialogResult.Cancel
        End Select

        Me.Hide()

    End Sub


    Private Sub frmSelFecha_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Closing by the window box rather than a button is treated as cancel.
        If Not bCerrarForm Then
            BAceptar_Click(BAceptar_0, New EventArgs())
        End If
    End Sub


#End Region


    Private Sub frmSelFecha_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        elToolTip = New System.Windows.Forms.ToolTip
        sIdioma = IdiomaDeLaLibreria
        Establecer_Idioma()
        ' BoundsSpecified.Location means only X and Y apply, so the zero width and height are
        ' ignored.
        Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, BoundsSpecified.Location)
        bMeMeto = True
        iniFormu()
        DaButi()

    End Sub


End Class

' Shows a dialog for editing the minimum and maximum X/Y corners of a rectangle. On load it fills
' four text boxes from the rectangle given to the constructor. Each box is clamped when it loses
' focus, and the whole form is rechecked after every change, so Accept is enabled only when all
' four boxes hold values and min is strictly below max on both axes. The caller reads the edited
' values through GeoRectangulo, which builds a new rectangle from the boxes. Closing the window by
' other means takes the cancel path.
Option Strict Off
Option Explicit On

#Region "Imports..."
Imports funGene
Imports funGene.funMates
Imports funGene.funDeclara
Imports funGene.funFiguras
Imports funGene.funDraw
Imports funGene.funMisce
Imports funGene.funValidaTeclas
Imports funGene.funExtensiones
#End Region

Public Class frmGeorreferencia
    Inherits braraZo.ctlFormRelleno

    ''' <summary>
    ''' Source rectangle, read only by iniFormu. The dialog never writes back to it.
    ''' </summary>
    Private miRecto As clsGeoRectangulo
    Private bMeMeto As Boolean

    ''' <summary>
    ''' Set before the form is hidden so that FormClosing does not run the cancel path a second
    ''' time.
    ''' </summary>
    Private bCerrarForm As Boolean = False
    Private sIdioma As String = "es-ES"


    Private Sub Establecer_Idioma()
        Try

            BAceptar_1.Text = "&" & APLI_GENE_ITEM_ACEPTAR
            BAceptar_0.Text = "&" & APLI_GENE_ITEM_CANCELAR

            Dim oManRes As New Resources.ResourceManager(GetType(frmGeorreferencia))
            ' The UI culture must be set before GetString so the strings come from that culture's
            ' resources. It stays set on the current thread after this method returns.
            Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sIdioma)

            Me.Text = oManRes.GetString("titulo")

            GroupBox_1.Text = oManRes.GetString("utm")

            lblRotulo_11.Text = oManRes.GetString("min")
            lblRotulo_12.Text = oManRes.GetString("max")

        Catch ex As Exception
            ' Any failure here, such as an unrecognised culture name, is passed to idiomaError.
            idiomaError(sIdioma)
        End Try
    End Sub

    ReadOnly Property GeoRectangulo() As clsGeoRectangulo
        Get
            Dim xMin, yMin, xMax, yMax As Integer

            xMin = ToNumber(txtDatos_11.Text)
            yMin = ToNumber(txtDatos_12.Text)

            xMax = ToNumber(txtDatos_14.Text)
            yMax = ToNumber(txtDatos_15.Text)

            ' A fresh rectangle is built on every read, so it reflects whatever the boxes hold at
            ' that moment.
            GeoRectangulo = New clsGeoRectangulo(xMin, yMin, xMax, yMax)

        End Get
    End Property

    Sub New(ByVal elGeorectangulo As clsGeoRectangulo)

        InitializeComponent() ' Llamada necesaria para el Diseñador de Windows Form.

        miRecto = elGeorectangulo

    End Sub

#Region "Control del formulario..."

    Public Function DaButi() As Boolean

        Dim bPasas As Boolean

        bPasas = Not (txtDatos_11.Text.Trim = "" OrElse _
                      txtDatos_12.Text.Trim = "" OrElse _
                      txtDatos_14.Text.Trim = "" OrElse _
                      txtDatos_15.Text.Trim = "")

        If bPasas Then
            Dim x1, y1, x2, y2 As Integer

            x1 = ToNumber(txtDatos_11.Text)
            y1 = ToNumber(txtDatos_12.Text)

            x2 = ToNumber(txtDatos_14.Text)
            y2 = ToNumber(txtDatos_15.Text)

            ' The bounds must be strictly ordered: xMin 100 with xMax 100 is rejected, just like
            ' xMin 200 with xMax 100.
            If x1 >= x2 Or y1 >= y2 Then
                bPasas = False
            End If
        End If

        ' Validation has a side effect: every call enables or disables Accept.
        BAceptar_1.Enabled = bPasas

        Return bPasas

    End Function

    Private Sub iniFormu()

        txtDatos_11.Text = miRecto.xMin.ToString
        txtDatos_12.Text = miRecto.yMin.ToString

        txtDatos_14.Text = miRecto.xMax.ToString
        txtDatos_15.Text = miRecto.yMax.ToString

    End Sub

    ''' <summary>
    ''' getIndex on the button name selects the action. Index 1 is Accept, and any other index
    ''' cancels. Accept with invalid data exits without closing.
    ''' </summary>
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click, BAceptar_0.Click
        Dim oControl As Button
        Dim i As Integer
        Dim ok As Boolean

        oControl = CType(sender, Button)

        i = getIndex(oControl.Name)

        ok = True

        If i = 1 Then
            ok = DaButi()
            If Not ok Then Exit Sub
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If


        ' The form is hidden, not disposed, so the caller can still read GeoRectangulo after the
        ' dialog returns.
        Me.Hide()

    End Sub


    Private Sub frmHerramientas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If Not bCerrarForm Then
            ' A close that did not come from a button, such as the title-bar X, is treated as a
            ' click on the cancel button.
            BAceptar_Click(BAceptar_0, New EventArgs)
        End If

    End Sub

    Private Sub frmHerramientas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        sIdioma = IdiomaDeLaLibreria

        Establecer_Idioma()

        ' FORZAR A QUE SALGA EN EL CENTRO DE LA PANTALLA
        With Me
            ' Only the location is applied, so the zero width and height are ignored. The form is
            ' centred on the primary screen.
            .SetBounds((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, _
                       (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, _
                        0, 0, Windows.Forms.BoundsSpecified.Location)
        End With

        iniFormu()

        bMeMeto = True

        ' Sets the initial Accept state from the loaded values.
        DaButi()

    End Sub

#End Region

    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
            Handles txtDatos_12.KeyPress, txtDatos_11.KeyPress, txtDatos_15.KeyPress, txtDatos_14.KeyPress


        e = limitaTeclas(sender, e, RestriccionTeclas.Solo_numeros_decimal_menos, "")


    End Sub

    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles txtDatos_12.LostFocus, txtDatos_11.LostFocus, txtDatos_15.LostFocus, txtDatos_14.LostFocus

        Dim oControl As TextBox
        Dim i As Integer
        Dim ValorN As Integer

        oControl = sender
        i = getIndex(oControl.Name)

        If oControl.Text.Trim <> "" Then
            ValorN = ToNumber(oControl.Text)

            ' X boxes (11, 14) are clamped to -1000..999999 and Y boxes to -1000..9999999. For
            ' example, 12345678 typed in box 12 becomes 9999999.
            If i = 11 Or i = 14 Then
                ValorN = fMax(-1000, fMin(ValorN, 999999))
            Else
                ValorN = fMax(-1000, fMin(ValorN, 9999999))
            End If
            ' The box is rewritten with the Integer value, so the shown text matches what
            ' GeoRectangulo will use.
            oControl.Text = ValorN.ToString
        End If

        DaButi()

    End Sub


End Class

' Shows and edits a 10×10 window of the single-precision grid passed to the constructor, using a
' fixed block of designer labels for cell values and for row and column headers. Load gathers
' those labels into arrays, shows the grid's extents, step, size and value range, and sets the
' scroll bars and the step selector from the grid's coordinates. The window's origin comes from
' the X and Y text boxes, which the grid converts to a column and a row. malla2control copies grid
' cells into the labels, and control2malla copies label text back into the grid when the save
' button is clicked. Load must fill the arrays before either copy runs.
Imports funGene

Partial Public Class frmMDTEdi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Designer controls: lblCol_* head the visible columns and lblFil_* the visible rows, and Load
    ''' gathers them into lblColus and lblFilas by position.
    ''' </summary>
    Friend WithEvents lblCol_6 As System.Windows.Forms.Label
    Friend WithEvents lblCol_5 As System.Windows.Forms.Label
    Friend WithEvents lblCol_4 As System.Windows.Forms.Label
    Friend WithEvents lblCol_3 As System.Windows.Forms.Label
    Friend WithEvents lblCol_2 As System.Windows.Forms.Label
    Friend WithEvents lblCol_1 As System.Windows.Forms.Label
    Friend WithEvents lblFil_1 As System.Windows.Forms.Label
    Friend WithEvents lblFil_2 As System.Windows.Forms.Label
    Friend WithEvents lblFil_3 As System.Windows.Forms.Label
    Friend WithEvents lblFil_4 As System.Windows.Forms.Label
    Friend WithEvents lblFil_5 As System.Windows.Forms.Label
    Friend WithEvents lblFil_6 As System.Windows.Forms.Label
    Friend WithEvents lblFil_7 As System.Windows.Forms.Label
    Friend WithEvents lblFil_8 As System.Windows.Forms.Label
    Friend WithEvents lblFil_9 As System.Windows.Forms.Label
    Friend WithEvents lblFil_10 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' lblUTM_1 and lblUTM_2 show coordinates of the visible window's last column and last row, set
    ''' by malla2control.
    ''' </summary>
    Friend WithEvents lblUTM_2 As System.Windows.Forms.Label
    Friend WithEvents lblUTM_1 As System.Windows.Forms.Label
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' lblInfo_11 to lblInfo_16 show the grid step, row and column counts, and the ValorNulo,
    ''' ValorMin and ValorMax values, filled once in Load.
    ''' </summary>
    Friend WithEvents lblInfo_14 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblInfo_16 As System.Windows.Forms.Label
    Friend WithEvents lblInfo_15 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblInfo_13 As System.Windows.Forms.Label
    Friend WithEvents lblInfo_12 As System.Windows.Forms.Label
    Friend WithEvents lblInfo_11 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' lblUTM_11 to lblUTM_14 show xMax, yMax, xMin and yMin of the whole grid.
    ''' </summary>
    Friend WithEvents lblUTM_14 As System.Windows.Forms.Label
    Friend WithEvents lblUTM_13 As System.Windows.Forms.Label
    Friend WithEvents lblUTM_12 As System.Windows.Forms.Label
    Friend WithEvents lblUTM_11 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblHuso_0 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label

    ' VARIABLES PRIVADAS
    ' Mis variables:
    ''' <summary>
    ''' Both sizes are upper bounds, so each array holds 10 entries per dimension, indexed 0 to 9,
    ''' matching the 10×10 block on screen.
    ''' </summary>
    Private lblDatos(,) As System.Windows.Forms.Label = New System.Windows.Forms.Label(9, 9) {}
    ''' <summary>
    ''' Row header labels in screen order; slot k shows the absolute grid row primera + k.
    ''' </summary>
    Private lblFilas() As System.Windows.Forms.Label = New System.Windows.Forms.Label(9) {}
    ''' <summary>
    ''' Column header labels in screen order; slot k shows the absolute grid column prima + k.
    ''' </summary>
    Private lblColus() As System.Windows.Forms.Label = New System.Windows.Forms.Label(9) {}
    ''' <summary>
    ''' Starts False and turns True only as the last step of Load, after every control has received
    ''' its grid-derived value.
    ''' </summary>
    Private bMeMeto As Boolean = False
    ''' <summary>
    ''' Stores the grid before InitializeComponent; Load and both copy routines dereference it, so a
    ''' Nothing grid raises a NullReferenceException on first use.
    ''' </summary>
    Public Sub New(ByVal laMalla As brimeTec.clsMallaSingle)
        MyBase.New()

        esaMalla = laMalla
        ' llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub
    Private Sub control2malla()
        Dim i, irelativa As Integer
        Dim j, jrelativa As Integer
        Dim primera, ultima As Integer
        Dim prima, finna As Integer

        ' The origin is read from the text boxes at call time: txtDatos_12 holds a Y coordinate
        ' that becomes a row index, and txtDatos_11 an X coordinate that becomes a column index.
        primera = esaMalla.numFila(CSng(ToNumber(txtDatos_12.Text)))
        prima = esaMalla.numColu(CSng(ToNumber(txtDatos_11.Text)))

        ' The window spans ten indices inclusive, so primera 40 gives rows 40 to 49, matching the
        ' 0 to 9 label arrays; no clamp against Filas or Colus is applied here.
        ultima = primera + 9
        finna = prima + 9

        For i = primera To ultima
            ' Converts the absolute row to a 0-based label index, so row 43 with primera 40 reads
            ' label row 3.
            irelativa = i - primera
            lblFilas(irelativa).Text = i.ToString()
            For j = prima To finna
                jrelativa = j - prima
                ' Each label's text is parsed with ToNumber and narrowed to Single before it
                ' overwrites the grid cell, so all 100 cells are written back whether edited or
                ' not.
                esaMalla.aMatriz(i, j) = CSng(ToNumber(lblDatos(irelativa, jrelativa).Text))
            Next
        Next
    End Sub
    Private Sub malla2control()
        Dim i, irelativa As Integer
        Dim j, jrelativa As Integer
        Dim primera, ultima As Integer
        Dim prima, finna As Integer

        ' Uses the same origin rule as control2malla, so values return to the cells they came from
        ' only if the text boxes are unchanged between the two calls.
        primera = esaMalla.numFila(CSng(ToNumber(txtDatos_12.Text)))
        prima = esaMalla.numColu(CSng(ToNumber(txtDatos_11.Text)))
        ultima = primera + 9
        finna = prima + 9
        ' Column headers show absolute column indices; control2malla refreshes only the row
        ' headers.
        For j = prima To finna
            jrelativa = j - prima
            lblColus(jrelativa).Text = j.ToString()
        Next
        For i = primera To ultima
            irelativa = i - primera
            lblFilas(irelativa).Text = i.ToString()
            For j = prima To finna
                jrelativa = j - prima

                ' Values appear via Single.ToString, and this formatted text is what control2malla
                ' later parses back.
                lblDatos(irelativa, jrelativa).Text = esaMalla.aMatriz(i, j).ToString()
            Next
        Next

        ' Shows the X of the window's last column and the Y of its last row (finna and ultima),
        ' not those of the origin.
        lblUTM_1.Text = esaMalla.X_UTM(finna).ToString()
        lblUTM_2.Text = esaMalla.Y_UTM(ultima).ToString()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        ' Writes the visible block to the origin currently typed in the text boxes, which matches
        ' where it was read from only if those boxes were not edited since.
        control2malla()
    End Sub

    Private Sub frmMDTEdi_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub frmMDTEdi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i, j As Integer
        ' Distance covered by nine steps, from the first to the tenth cell of the window; with
        ' PasoMallaX 10 it is 90.
        Dim marron As Integer = 9 * esaMalla.PasoMallaX

        ' txtDatos_1 is hidden first; the position arrays filled below let the copy routines
        ' address designer labels by index.
        txtDatos_1.Visible = False
        ' Los punteros a los labels..
        lblFilas(0) = lblFil_1
        lblFilas(1) = lblFil_2
        lblFilas(2) = lblFil_3
        lblFilas(3) = lblFil_4
        lblFilas(4) = lblFil_5
        lblFilas(5) = lblFil_6
        lblFilas(6) = lblFil_7
        lblFilas(7) = lblFil_8
        lblFilas(8) = lblFil_9
        lblFilas(9) = lblFil_10

        lblColus(0) = lblCol_1
        lblColus(1) = lblCol_2
        lblColus(2) = lblCol_3
        lblColus(3) = lblCol_4
        lblColus(4) = lblCol_5
        lblColus(5) = lblCol_6
        lblColus(6) = lblCol_7
        lblColus(7) = lblCol_8
        lblColus(8) = lblCol_9
        lblColus(9) = lblCol_10


        ' lblDato_RRCC goes into lblDatos(RR-1, CC-1), row first, so the two-digit 1-based row and
        ' column in each name give the array position.
        lblDatos(0, 0) = lblDato_0101
        lblDatos(0, 1) = lblDato_0102
        lblDatos(0, 2) = lblDato_0103
        lblDatos(0, 3) = lblDato_0104
        lblDatos(0, 4) = lblDato_0105
        lblDatos(0, 5) = lblDato_0106
        lblDatos(0, 6) = lblDato_0107
        lblDatos(0, 7) = lblDato_0108
        lblDatos(0, 8) = lblDato_0109
        lblDatos(0, 9) = lblDato_0110

        lblDatos(1, 0) = lblDato_0201
        lblDatos(1, 1) = lblDato_0202
        lblDatos(1, 2) = lblDato_0203
        lblDatos(1, 3) = lblDato_0204
        lblDatos(1, 4) = lblDato_0205
        lblDatos(1, 5) = lblDato_0206
        lblDatos(1, 6) = lblDato_0207
        lblDatos(1, 7) = lblDato_0208
        lblDatos(1, 8) = lblDato_0209
        lblDatos(1, 9) = lblDato_0210

        lblDatos(2, 0) = lblDato_0301
        lblDatos(2, 1) = lblDato_0302
        lblDatos(2, 2) = lblDato_0303
        lblDatos(2, 3) = lblDato_0304
        lblDatos(2, 4) = lblDato_0305
        lblDatos(2, 5) = lblDato_0306
        lblDatos(2, 6) = lblDato_0307
        lblDatos(2, 7) = lblDato_0308
        lblDatos(2, 8) = lblDato_0309
        lblDatos(2, 9) = lblDato_0310

        lblDatos(3, 0) = lblDato_0401
        lblDatos(3, 1) = lblDato_0402
        lblDatos(3, 2) = lblDato_0403
        lblDatos(3, 3) = lblDato_0404
        lblDatos(3, 4) = lblDato_0405
        lblDatos(3, 5) = lblDato_0406
        lblDatos(3, 6) = lblDato_0407
        lblDatos(3, 7) = lblDato_0408
        lblDatos(3, 8) = lblDato_0409
        lblDatos(3, 9) = lblDato_0410

        lblDatos(4, 0) = lblDato_0501
        lblDatos(4, 1) = lblDato_0502
        lblDatos(4, 2) = lblDato_0503
        lblDatos(4, 3) = lblDato_0504
        lblDatos(4, 4) = lblDato_0505
        lblDatos(4, 5) = lblDato_0506
        lblDatos(4, 6) = lblDato_0507
        lblDatos(4, 7) = lblDato_0508
        lblDatos(4, 8) = lblDato_0509
        lblDatos(4, 9) = lblDato_0510

        lblDatos(5, 0) = lblDato_0601
        lblDatos(5, 1) = lblDato_0602
        lblDatos(5, 2) = lblDato_0603
        lblDatos(5, 3) = lblDato_0604
        lblDatos(5, 4) = lblDato_0605
        lblDatos(5, 5) = lblDato_0606
        lblDatos(5, 6) = lblDato_0607
        lblDatos(5, 7) = lblDato_0608
        lblDatos(5, 8) = lblDato_0609
        lblDatos(5, 9) = lblDato_0610

        lblDatos(6, 0) = lblDato_0701
        lblDatos(6, 1) = lblDato_0702
        lblDatos(6, 2) = lblDato_0703
        lblDatos(6, 3) = lblDato_0704
        lblDatos(6, 4) = lblDato_0705
        lblDatos(6, 5) = lblDato_0706
        lblDatos(6, 6) = lblDato_0707
        lblDatos(6, 7) = lblDato_0708
        lblDatos(6, 8) = lblDato_0709
        lblDatos(6, 9) = lblDato_0710

        lblDatos(7, 0) = lblDato_0801
        lblDatos(7, 1) = lblDato_0802
        lblDatos(7, 2) = lblDato_0803
        lblDatos(7, 3) = lblDato_0804
        lblDatos(7, 4) = lblDato_0805
        lblDatos(7, 5) = lblDato_0806
        lblDatos(7, 6) = lblDato_0807
        lblDatos(7, 7) = lblDato_0808
        lblDatos(7, 8) = lblDato_0809
        lblDatos(7, 9) = lblDato_0810

        lblDatos(8, 0) = lblDato_0901
        lblDatos(8, 1) = lblDato_0902
        lblDatos(8, 2) = lblDato_0903
        lblDatos(8, 3) = lblDato_0904
        lblDatos(8, 4) = lblDato_0905
        lblDatos(8, 5) = lblDato_0906
        lblDatos(8, 6) = lblDato_0907
        lblDatos(8, 7) = lblDato_0908
        lblDatos(8, 8) = lblDato_0909
        lblDatos(8, 9) = lblDato_0910

        lblDatos(9, 0) = lblDato_1001
        lblDatos(9, 1) = lblDato_1002
        lblDatos(9, 2) = lblDato_1003
        lblDatos(9, 3) = lblDato_1004
        lblDatos(9, 4) = lblDato_1005
        lblDatos(9, 5) = lblDato_1006
        lblDatos(9, 6) = lblDato_1007
        lblDatos(9, 7) = lblDato_1008
        lblDatos(9, 8) = lblDato_1009
        lblDatos(9, 9) = lblDato_1010

        ' All 100 cells share one handler per mouse event, so each handler must use sender to tell
        ' which label fired; this runs after the arrays are filled because an empty slot would
        ' throw here.
        For i = 0 To 9

            For j = 0 To 9
                AddHandler lblDatos(i, j).MouseClick, AddressOf lblDato_MouseClick
                AddHandler lblDatos(i, j).MouseDoubleClick, AddressOf lblDato_MouseDoubleClick
                AddHandler lblDatos(i, j).MouseDown, AddressOf lblDato_MouseDown
                AddHandler lblDatos(i, j).MouseEnter, AddressOf lblDato_MouseEnter
                AddHandler lblDatos(i, j).MouseLeave, AddressOf lblDato_MouseLeave
                AddHandler lblDatos(i, j).MouseMove, AddressOf lblDato_MouseMove
                AddHandler lblDatos(i, j).MouseUp, AddressOf lblDato_MouseUp

            Next
        Next


        lblUTM_11.Text = esaMalla.xMax.ToString()
        lblUTM_12.Text = esaMalla.yMax.ToString()
        lblUTM_13.Text = esaMalla.xMin.ToString()
        lblUTM_14.Text = esaMalla.yMin.ToString()
        lblHuso_0.Text = "Huso " & esaMalla.HusoUTM.ToString()

        lblInfo_11.Text = esaMalla.PasoMallaX.ToString()
        lblInfo_12.Text = esaMalla.Filas.ToString()
        lblInfo_13.Text = esaMalla.Colus.ToString()
        lblInfo_14.Text = esaMalla.ValorNulo.ToString()
        lblInfo_15.Text = esaMalla.ValorMin.ToString()
        lblInfo_16.Text = esaMalla.ValorMax.ToString()

        ' The window origin starts at xMin and yMin, matching the initial scroll bar values set
        ' below.
        txtDatos_11.Text = esaMalla.xMin.ToString()
        txtDatos_12.Text = esaMalla.yMin.ToString()

        ' Inicialización de los valores de los elementos de control:
        NumericUpDown_3.Minimum = New Decimal(esaMalla.PasoMallaX)
        ' The step selector ranges from one to twenty grid steps in whole-step increments; with
        ' PasoMallaX 10 that is 10 to 200, and Value is assigned after the bounds so it lies
        ' inside them.
        NumericUpDown_3.Maximum = New Decimal(esaMalla.PasoMallaX * 20)
        NumericUpDown_3.Increment = New Decimal(esaMalla.PasoMallaX)
        NumericUpDown_3.Value = New Decimal(esaMalla.PasoMallaX)

        ' The horizontal range stops nine steps short of xMax, so a window starting at Maximum
        ' still ends at xMax; with xMin 0, xMax 1000 and step 10 the range is 0 to 910.
        HScrollBar1.Maximum = CInt(esaMalla.xMax - marron)
        HScrollBar1.Minimum = CInt(esaMalla.xMin)
        ' Both change amounts equal the selector's value rounded to Integer, so one click moves by
        ' the chosen step.
        HScrollBar1.SmallChange = Convert.ToInt32(NumericUpDown_3.Value)
        HScrollBar1.LargeChange = Convert.ToInt32(NumericUpDown_3.Value)
        HScrollBar1.Value = CInt(esaMalla.xMin)

        ' The vertical bar works on negated Y so its top end maps to the largest Y; with yMin 0,
        ' yMax 1000 and step 10, Minimum is -910 and Maximum is -(0 - 10 + 1) = 9.
        VScrollBar1.Maximum = -CInt(esaMalla.yMin - Convert.ToSingle(NumericUpDown_3.Value) + 1.0F)
        VScrollBar1.Minimum = -CInt(esaMalla.yMax - marron)
        VScrollBar1.SmallChange = Convert.ToInt32(NumericUpDown_3.Value)
        VScrollBar1.LargeChange = Convert.ToInt32(NumericUpDown_3.Value)
        ' Starts at -yMin, near the bottom end of the bar, matching the Y placed in txtDatos_12.
        VScrollBar1.Value = -CInt(esaMalla.yMin)

        bMeMeto = True

    End Sub

    ''' <summary>
    ''' Attached to all 100 data labels in Load; sender is the label that was clicked.
    ''' </summary>
    Private Sub lblDato_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub


End Class

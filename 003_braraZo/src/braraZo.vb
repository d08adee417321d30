Imports funGDI.funRelleno


Public Class ctlDataGridTextBoxColumn

    Inherits DataGridTextBoxColumn

    Private nAncho As Single
    Private bAnclada As Boolean = False
    Private nAutoAjustable As Byte = 0
    Private bResaltada As Boolean = False
    Private bVisible As Boolean = True
    Private sTextoIni As String
    Protected numBotones As Integer = 0
    ''' <summary>
    ''' Mantiene un valor que indica si la columna está anclada
    ''' </summary>
    ''' <value>Devuelve o estabece el valor de verdad o falso</value>
    ''' <returns>Valor True o False</returns>
    Property Anclada() As Boolean
        Get
            Return bAnclada
        End Get

        Set(ByVal nValor As Boolean)
            bAnclada = nValor
        End Set
    End Property
    ''' <summary>
    ''' Mantiene un valor que indica si el ancho de la columna se ajusta automaticamente
    ''' </summary>
    ''' <value>Devuelve o estabece el valor del ajuste</value>
    ''' <returns>Valor del ajuste</returns>
    Property AutoSize() As Byte
        Get
            Return nAutoAjustable
        End Get

        Set(ByVal nValor As Byte)
            nAutoAjustable = nValor
        End Set
    End Property
    ''' <summary>
    ''' Mantiene un valor que indica el ancho de la columna
    ''' </summary>
    ''' <value>Devuelve o estabece el valor en pixels</value>
    ''' <returns>Cantidad de pixels</returns>
    Property MiAncho() As Single
        Get
            Return nAncho
        End Get

        Set(ByVal nValor As Single)
            nAncho = nValor
        End Set
    End Property
    Property Resaltada() As Boolean
        Get
            Return bResaltada
        End Get

        Set(ByVal nValor As Boolean)
            bResaltada = nValor
        End Set
    End Property

    Public Overloads Overrides ReadOnly Property TextBox() As System.Windows.Forms.TextBox
        Get
            Return MyBase.TextBox
        End Get
    End Property

    Private _seleccionable As Boolean

    Property Seleccionable() As Boolean
        Get
            Return _seleccionable
        End Get
        Set(ByVal Value As Boolean)
            _seleccionable = Value
        End Set
    End Property

    Property Visible() As Boolean
        Get
            Return bVisible
        End Get
        Set(ByVal Value As Boolean)
            bVisible = Value
        End Set
    End Property

    ''' <summary>
    ''' The field name is used as both mapping and header. ReadOnly and sorting are copied once,
    ''' so later changes to the table style are not followed.
    ''' </summary>
    Public Sub New(ByVal dgEstiloColumna As DataGridTableStyle, ByVal sCampo As String)
        MyBase.New()
        Me.MappingName = sCampo
        Me.HeaderText = sCampo
        Me.ReadOnly = dgEstiloColumna.ReadOnly
        Seleccionable = dgEstiloColumna.AllowSorting

        If TypeOf dgEstiloColumna Is ctlDataGridTableStyle Then
            ' DBNull cells show the table style's NullText on a ctlDataGridTableStyle and an
            ' empty string otherwise.
            NullText = (CType(dgEstiloColumna, ctlDataGridTableStyle)).NullText
        Else
            NullText = ""
        End If
        ' Every derived column gets Ctrl+C and Ctrl+V on its edit box through this handler.
        AddHandler TextBox.KeyDown, AddressOf HandleKeyDown
    End Sub

    Public Event TeclaTocada(ByVal sender As Object, ByVal e As KeyEventArgs)
    Event GetForeColor(ByVal sender As Object, ByVal e As RowColorEventArgs)
    Event GetBackColor(ByVal sender As Object, ByVal e As RowColorEventArgs)

    'Devuelve el texto de la celda
    Public Function ContenidoCelda(ByVal origen As CurrencyManager, ByVal numFila As Integer) As String

        ' The text uses the same rules as the displayed cell, so DBNull returns NullText.
        Return GetText(GetColumnValueAtRow(origen, numFila))

    End Function

    'Prepara la celda para su edición
    Protected Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal soloLeer As Boolean, ByVal displayText As String, ByVal cellIsVisible As Boolean)

        ' Despite its name, this flag means "may edit": it starts True only for a writable
        ' column and stays True only past the fixed rows.
        Dim soloLeerGrid As Boolean = Not Me.ReadOnly

        If TypeOf DataGridTableStyle.DataGrid Is ctlDataGrid Then
            Dim numFilaActual As Integer = DataGridTableStyle.DataGrid.CurrentCell.RowNumber
            ' A row can be edited only when its index is at least FilasFijas. With FilasFijas
            ' = 2, rows 0 and 1 never open the editor and row 2 does.
            soloLeerGrid = soloLeerGrid AndAlso _
                                numFilaActual > CType(DataGridTableStyle.DataGrid, ctlDataGrid).FilasFijas - 1

            ' On a ctlDataGrid a locked cell never calls the base Edit, so no edit box appears
            ' for it.
            If soloLeerGrid Then
                Dim colorFondoCelda As Color

                ' Even rows take BackColor and odd rows take AlternatingBackColor, counting
                ' row 0 as even, so the edit box matches the band it covers.
                If numFilaActual Mod 2 = 0 Then
                    colorFondoCelda = DataGridTableStyle.BackColor
                Else
                    colorFondoCelda = DataGridTableStyle.AlternatingBackColor
                End If

                TextBox.BackColor = colorFondoCelda
                MyBase.Edit(source, rowNum, bounds, soloLeer, displayText, cellIsVisible)
                ' The colour is set again after the base call so the box ends on the row's
                ' band colour whatever the base Edit applied.
                TextBox.BackColor = colorFondoCelda
            End If
        Else
            ' On any other grid there is no fixed-row or band handling, and read-only is left
            ' to the base class.
            MyBase.Edit(source, rowNum, bounds, soloLeer, displayText, cellIsVisible)
        End If
    End Sub 'Edit

    'Finaliza la edición de la celda
    Public Function EndEdit() As Boolean

        ' Always returns True, whatever the base EndEdit does.
        HideEditBox()
        MyBase.EndEdit()
        Return True

    End Function

    'Devuelve el texto que queremos que se visualice en la celda.
    Protected Function GetText(ByVal val As Object) As String

        If TypeOf val Is DBNull Then Return NullText

        ' The format applies only to IFormattable values with a non-empty Format. If
        ' formatting throws, plain ToString is used instead.
        If Me.Format IsNot Nothing AndAlso Format.Length <> 0 AndAlso TypeOf val Is IFormattable Then
            Try
                Return (CType(val, IFormattable)).ToString(Me.Format, FormatInfo)
            Catch
            End Try
        End If

        If Not (val Is Nothing) Then
            Return val.ToString()
        End If
        ' Nothing gives an empty string rather than NullText.
        Return ""

    End Function


    Public Function IsInEdit() As Boolean

        ' The cast relies on the base column's edit box being a DataGridTextBox.
        Dim dgTextBox As DataGridTextBox = CType(TextBox, DataGridTextBox)

        ' IsInEditOrNavigateMode is True while the box is only navigating, so this returns
        ' True once the user has started changing the text.
        Return Not dgTextBox.IsInEditOrNavigateMode

    End Function


    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)

        Select Case e.KeyCode

            Case Keys.V
                If e.Control Then
                    ' Paste replaces the whole text rather than inserting at the caret.
                    TextBox.Text = Clipboard.GetText()
                End If
                Exit Select
            Case Keys.C
                If e.Control AndAlso TextBox.Text <> "" Then
                    ' Copy takes the whole text, not just the selection. An empty box copies
                    ' nothing, as Clipboard.SetText refuses an empty string.
                    Clipboard.SetText(TextBox.Text)
                End If

        End Select

    End Sub

End Class

''' <summary>
''' Clase de columna para un grid que al editar tiene una mascara restringida a numeros decimal o enteros
''' </summary>
''' <remarks></remarks>
Public Class ctlDataGridTextBoxColumnSoloNumeros

    Inherits ctlDataGridTextBoxColumn

    Private bDecimal As Boolean = False
    ''' <summary>
    ''' The default limits are plus and minus one million, held as Single like the properties.
    ''' </summary>
    Private nValMax As Single = 1000000
    Private nValmin As Single = -1000000

    Public Sub New(ByVal dgEstiloColumna As DataGridTableStyle, ByVal sCampo As String)
        MyBase.New(dgEstiloColumna, sCampo)
        AddHandler TextBox.KeyPress, New KeyPressEventHandler(AddressOf HandleKeyPress)
        AddHandler TextBox.LostFocus, New EventHandler(AddressOf HandleLostFocus)
    End Sub

    ''' <summary>
    ''' Es un valor que indica si la columna admite decimales
    ''' </summary>
    ''' <value>Devuelve o estabece el valor de verdad o falso</value>
    ''' <returns>Valor True o False</returns>
    Property EsDecimal() As Boolean
        Get
            Return bDecimal
        End Get

        Set(ByVal nValor As Boolean)
            bDecimal = nValor
        End Set
    End Property
    ''' <summary>
    ''' Es el valor máximo permitido al hacer la corrección de valor
    ''' </summary>
    ''' <value>Devuelve o estabece el valor máximo</value>
    ''' <returns>Valor máximo</returns>
    Property ValorMax() As Single
        Get
            Return nValMax
        End Get

        Set(ByVal nValor As Single)
            nValMax = nValor
        End Set
    End Property
    ''' <summary>
    ''' Es el valor mínimo permitido al hacer la corrección de valor
    ''' </summary>
    ''' <value>Devuelve o estabece el valor mínimo</value>
    ''' <returns>Valor mínimo</returns>
    Property ValorMin() As Single
        Get
            Return nValmin
        End Get

        Set(ByVal nValor As Single)
            nValmin = nValor
        End Set
    End Property

    Private Sub HandleKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim eRestTecla As funGene.funValidaTeclas.RestriccionTeclas
        If bDecimal Then
            eRestTecla = funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal
        Else
            eRestTecla = funGene.funValidaTeclas.RestriccionTeclas.Solo_numeros
        End If
        ' The allowed keys are chosen per keystroke, so a change to EsDecimal applies from the
        ' next key.
        e = funGene.funValidaTeclas.limitaTeclas(sender, e, eRestTecla, "")
    End Sub

    Private Sub HandleLostFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The value is clamped when the box loses focus, not while typing. Val reads the
        ' leading number, so "2500000" becomes "1000000" with the default limits. Text with no
        ' number reads as 0 and is left as typed.
        Dim objTxtBox As TextBox = CType(sender, TextBox)

        ' Crucial asumption here run on the .Net framework
        ' this handler is guarenteed to be called on the UI thread.
        ' Now any UI update code can be called without fear!

        If Val(objTxtBox.Text) < nValmin Then
            objTxtBox.Text = nValmin
        End If

        ' The maximum is checked after the minimum has been applied. If ValorMin is above
        ' ValorMax, the max wins: with min 10 and max 5, "0" becomes 10 and then 5.
        If Val(objTxtBox.Text) > nValMax Then
            objTxtBox.Text = nValMax
        End If

    End Sub

End Class


''' <summary>
''' Clase de columna para un grid que funciona como separador
''' </summary>
''' <remarks></remarks>
Public Class ctlDataGridSeparadorColumn
    Inherits ctlDataGridTextBoxColumn
    Private miColor1 As Color = Color.Aquamarine
    Private miColor2 As Color = Color.AliceBlue

    ''' <summary>
    ''' Crea el columna
    ''' </summary>
    ''' <param name="dgEstiloColumna">Estilo tabla del grid de donde parte la columna</param>
    ''' <param name="sCampo">Titulo de la columna</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal dgEstiloColumna As DataGridTableStyle, ByVal sCampo As String)
        MyBase.New(dgEstiloColumna, sCampo)
        Visible = True
        Me.ReadOnly = True
        ' This gives a fixed 5-pixel strip that cannot be edited.
        Width = 5
    End Sub

    'Dibuja el valor de una columna
    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As System.Drawing.Brush, ByVal foreBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)

        Dim objColumna As DataGrid
        Dim objBrocha As Brush


        objColumna = DataGridTableStyle.DataGrid
        ' Paint ignores the cell value, so every row shows the same vertical gradient between
        ' the two colours.
        objBrocha = devuelveBrocha(bounds, tipoGradiente.Vertical, miColor1, miColor2, True, 20.0F)
        g.FillRectangle(objBrocha, bounds)

    End Sub 'Paint

End Class

''' <summary>
''' Clase de columna para un grid con alineación de texto
''' </summary>
''' <remarks></remarks>
Public Class ctlDataGridTextAlignColumn
    Inherits ctlDataGridTextBoxColumn

    Public Sub New(ByVal dgEstiloColumna As DataGridTableStyle, ByVal sCampo As String)
        MyBase.New(dgEstiloColumna, sCampo)
    End Sub


    Private _margin As Point
    Private _textAlign As HorizontalAlignment


    ''' <summary>
    ''' Overloads hides the base TextAlign, so only this value drives the painting and the edit
    ''' box.
    ''' </summary>
    Public Overloads Property TextAlign() As HorizontalAlignment
        Get
            Return _textAlign
        End Get
        Set(ByVal value As System.Windows.Forms.HorizontalAlignment)
            _textAlign = value
        End Set
    End Property

    'Prepara la celda para su edición
    Protected Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)

        MyBase.Edit(source, rowNum, bounds, [readOnly], instantText, cellIsVisible)
        ' Set after the base Edit so the edit box lines up with the painted text.
        TextBox.TextAlign = TextAlign

    End Sub 'Edit


    'Dibuja el valor de una columna
    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As System.Drawing.Brush, ByVal foreBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)
        'contenido de la celda
        Dim str As String = GetText(GetColumnValueAtRow(source, rowNum))
        Dim rect As RectangleF
        Dim objFormato As StringFormat = New StringFormat()

        Select Case TextAlign
            Case HorizontalAlignment.Left
                'Es la opción por defecto de un Stringformat
                objFormato.Alignment = StringAlignment.Near
            Case HorizontalAlignment.Center
                objFormato.Alignment = StringAlignment.Center
            Case HorizontalAlignment.Right
                objFormato.Alignment = StringAlignment.Far
        End Select

        ' NoWrap keeps the text on one line, and anything past the rectangle is clipped.
        objFormato.FormatFlags = StringFormatFlags.NoWrap

        ' Right-to-left grids also reverse the reading direction.
        If alignToRight Then
            objFormato.FormatFlags = objFormato.FormatFlags Or StringFormatFlags.DirectionRightToLeft
        End If

        ' Paint owns the whole cell, so the background must be filled before the text.
        g.FillRectangle(backBrush, bounds)

        ' Initialize original rectangle and adjust by origin point and margin:
        rect = New RectangleF(bounds.X, bounds.Y, bounds.Width, bounds.Height)
        rect.Inflate(-_margin.X, -_margin.Y)

        ' Draw the text:
        g.DrawString(str, DataGridTableStyle.DataGrid.Font, foreBrush, rect, objFormato)

        ' Cleanup:
        objFormato.Dispose()

    End Sub 'Paint

End Class


''' <summary>
''' Clase de columna para un grid con estilo de objeto imagen
''' </summary>
''' <remarks></remarks>
Public Class ctlDataGridImageColumn

    Inherits ctlDataGridTextBoxColumn

    Private esasImagenes As ArrayList = New ArrayList
    Private miImagen As Image
    Private objTamImagen As Drawing.Size

    Public Sub New(ByVal dgEstiloColumna As DataGridTableStyle, ByVal sCampo As String)
        MyBase.New(dgEstiloColumna, sCampo)
    End Sub
    ''' <summary>
    ''' Mantiene un array list con la(s) imagen(es) a utilizar en el grid
    ''' </summary>
    ''' <value>Devuelve o estabece el array con las images</value>
    ''' <returns>Valor de las imagenes</returns>
    Property MisImagenes() As ArrayList

        Get

            Return esasImagenes

        End Get

        Set(ByVal nValor As ArrayList)

            esasImagenes = nValor
            ' The first image sets the column size, so the list must hold at least one entry.
            ' A 16-pixel-wide image gives a column 18 pixels wide.
            miImagen = esasImagenes.Item(0)
            objTamImagen = miImagen.Size
            Width = objTamImagen.Width + 2

        End Set

    End Property

    ''' <summary>
    ''' Abort, Edit and Commit do nothing, so this column is display-only.
    ''' </summary>
    Protected Overrides Sub Abort(ByVal rowNum As Integer)
        'does nothing
    End Sub

    'Prepara la celda para su edición
    Protected Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal soloLeer As Boolean, ByVal displayText As String, ByVal cellIsVisible As Boolean)
        'does nothing
    End Sub 'Edit


    'Guarda el valor de la celda
    Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
        'does nothing

        Return True
    End Function 'Commit


    'Devuelve la altura de la celda
    Protected Overrides Function GetMinimumHeight() As Integer

        ' The height is the first image's height plus 2, e.g. 16 gives 18. The preferred
        ' height and size below use the same rule.
        Return objTamImagen.Height + 2

    End Function 'GetMinimumHeight


    'Devuelve la altura preferida de la celda
    Protected Overrides Function GetPreferredHeight(ByVal g As Graphics, ByVal value As Object) As Integer

        Return objTamImagen.Height + 2

    End Function


    'Devuelve el tamaño preferido de la celda
    Protected Overrides Function GetPreferredSize(ByVal g As Graphics, ByVal value As Object) As System.Drawing.Size
        Return New Drawing.Size(objTamImagen.Width + 2, objTamImagen.Height + 2)

    End Function 'GetPreferredSize


    'Dibuja el valor de una columna
    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As System.Drawing.Brush, ByVal foreBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)

        ' Draw an empty square wthin the cell.
        g.FillRectangle(Brushes.White, bounds)

        Try

            'carga el objeto en la columna
            miImagen = esasImagenes.Item(rowNum)
            ' Images are drawn at their own size from the cell's top-left corner and are not
            ' scaled to the cell.
            g.DrawImage(miImagen, bounds.X, bounds.Y, miImagen.Width, miImagen.Height)

        Catch excepcion As Exception

        End Try

    End Sub 'Paint

End Class

''' <summary>
''' Clase de columna para un grid con casilla de verificación
''' </summary>
''' <remarks></remarks>
Public Class ctlDataGridBoolColumn
    Inherits ctlDataGridTextBoxColumn

    Private miCheckBox As CheckBox
    Private _Origen As CurrencyManager = Nothing
    Private _NroRenglon As Integer
    Private _EstaEditando As Boolean = False

    Public Sub New(ByVal dgEstiloColumna As DataGridTableStyle, ByVal sCampo As String)
        MyBase.New(dgEstiloColumna, sCampo)
        miCheckBox = New CheckBox

        miCheckBox.AutoSize = False
        miCheckBox.FlatStyle = FlatStyle.Flat 'gives a neater look
        ' This 10-pixel size matches the 10-pixel marker drawn in Paint, so the edit box sits
        ' over the painted square.
        miCheckBox.Size = New System.Drawing.Size(10, 10)
        AddHandler miCheckBox.Leave, AddressOf DejaCheckBox

    End Sub

    ' Determine if the boolean value has been updated and then save 
    ' "back" to the underlying data using the SetColumnValueAtRow 
    ' method.
    Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
        ' The flag is cleared before writing so the value is stored once, whether Commit or
        ' the Leave handler runs first.
        If _EstaEditando Then
            _EstaEditando = False
            SetColumnValueAtRow(dataSource, rowNum, miCheckBox.Checked)
        End If
        Return True
    End Function 'Commit


    Private Sub DejaCheckBox(ByVal sender As Object, ByVal e As EventArgs)

        ' When focus leaves, the value is written at once to the row recorded by Edit, and the
        ' cell is repainted to show its new colour.
        If _EstaEditando Then
            SetColumnValueAtRow(_Origen, _NroRenglon, miCheckBox.Checked)
            _EstaEditando = False
            Invalidate()
        End If

        miCheckBox.Hide()
        AddHandler DataGridTableStyle.DataGrid.Scroll, AddressOf ManejaScroll

    End Sub

    ' Prepare the cell for editing by setting the check box coordinates
    ' and current value.
    Protected Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)

        ' The row and source are kept because the Leave handler receives neither.
        _EstaEditando = True
        _NroRenglon = rowNum
        _Origen = source

        ' We need to calculate the left and top coordinates that would
        ' center the checkbox in the middle of the cell.
        Dim x As Integer
        Dim y As Integer
        Dim nTamCheckBox As Integer = miCheckBox.Height

        ' The Integer / gives a Double that is rounded back on assignment, using banker's
        ' rounding. With a 75-pixel cell and a 10-pixel box, 65 / 2 = 32.5 rounds to 32.
        x = bounds.X + ((bounds.Width - nTamCheckBox) / 2)
        y = bounds.Y + ((bounds.Height - nTamCheckBox) / 2)

        miCheckBox.Text = ""
        ' Sharing the edit box's parent puts the check box in the same coordinate space as the
        ' bounds passed to Edit.
        miCheckBox.Parent = Me.TextBox.Parent
        miCheckBox.Location = New Point(x, y)

        Dim bCheckBoxValue As Boolean
        Try
            ' A DBNull or a value that is not convertible to Boolean throws, so the box starts
            ' unchecked.
            bCheckBoxValue = GetColumnValueAtRow(source, rowNum)
        Catch excepcion As Exception
            bCheckBoxValue = False
        End Try

        miCheckBox.Checked = bCheckBoxValue
        ' Only show the checkbox if we are editing.
        TextBox.Visible = False
        miCheckBox.Visible = True
        AddHandler DataGridTableStyle.DataGrid.Scroll, AddressOf ManejaScroll

        miCheckBox.BringToFront()
        miCheckBox.Focus()

    End Sub

    ' When showing the checkbox during an edit, turn the visiblity off
    ' as the user scrolls to avoid having the checkbox remain visible 
    ' during a scroll.
    Private Sub ManejaScroll(ByVal sender As Object, ByVal e As EventArgs)

        If miCheckBox.Visible Then
            miCheckBox.Hide()
        End If

    End Sub 'ManejaScroll

    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As System.Drawing.Brush, ByVal foreBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)

        ' Draw an empty square wthin the cell.
        g.FillRectangle(Brushes.White, bounds)

        Dim esCheckBoxSeleccionado As Boolean
        Try
            ' True paints green. False, DBNull and values that cannot be converted paint red.
            esCheckBoxSeleccionado = GetColumnValueAtRow(source, rowNum)
        Catch excepcion As Exception
            esCheckBoxSeleccionado = False
        End Try

        Dim colorRelleno As SolidBrush
        If esCheckBoxSeleccionado Then
            colorRelleno = New SolidBrush(Color.Green)
        Else
            colorRelleno = New SolidBrush(Color.Red)

        End If

        Dim nTamEstada As Integer = 10
        Dim nXposEstrada As Integer = bounds.X + ((bounds.Width - nTamEstada) / 2)
        Dim nYposEstrada As Integer = bounds.Y + ((bounds.Height - nTamEstada) / 2)

        ' Create a rectangle to represent the size of the checkbox.
        Dim cuadroCheckbox As Rectangle = New Rectangle(nXposEstrada, nYposEstrada, nTamEstada, nTamEstada)

        ' Fill the checkbox with the color of its state.
        g.FillRectangle(colorRelleno, cuadroCheckbox)

        ' Draw a border around the checkbox.
        g.DrawRectangle(Pens.Black, cuadroCheckbox)


    End Sub 'Paint

End Class

''' <summary>
''' Clase de columna para un grid con botones añadidos
''' </summary>
''' <remarks></remarks>
Public Class ctlDataGridButtonColumn
    Inherits ctlDataGridTextBoxColumn

    Private miButton As Button
    Private origen As ctlDataGrid

    Public Sub New(ByVal dgEstiloColumna As DataGridTableStyle, ByVal sCampo As String, ByRef source As ctlDataGrid)
        MyBase.New(dgEstiloColumna, sCampo)
        origen = source
        miButton = New Button
        miButton.Size = New System.Drawing.Size(30, 15)
        origen.Controls.Add(miButton)
        ' numBotones is a per-instance field starting at 0, so each column names its single
        ' button "Button1".
        numBotones += 1
        miButton.Name = "Button" & numBotones
        AddHandler miButton.Click, AddressOf PulsaBoton

    End Sub

    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As System.Drawing.Brush, ByVal foreBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)

        ' Draw an empty square wthin the cell.
        g.FillRectangle(Brushes.White, bounds)

        Dim soloLeer As Boolean
        Try
            soloLeer = GetColumnValueAtRow(source, rowNum)
        Catch excepcion As Exception
            soloLeer = False
        End Try

        Dim nTamEstada As Integer = 15
        Dim nXposEstrada As Integer = bounds.X + ((bounds.Width - nTamEstada) / 2)
        Dim nYposEstrada As Integer = bounds.Y + ((bounds.Height - nTamEstada) / 2)
        Dim nIndice As Integer
        ' Every child of exact type Button is moved on each cell paint, so the buttons follow
        ' the cell painted last. The name suffix multiplies the Y position.
        For nIndice = 0 To origen.Controls.Count - 1
            If origen.Controls(nIndice).GetType Is GetType(Button) Then

                ' The name must be "Button" followed by digits, or the conversion throws.
                Dim nNroBoton As Integer = CType(origen.Controls(nIndice).Name.Substring("Button".Length), Integer)
                origen.Controls(nIndice).Location = New System.Drawing.Point(nXposEstrada - 8, nYposEstrada * nNroBoton)
            End If
        Next

        Dim cuadroCheckbox As Rectangle = New Rectangle(nXposEstrada, nYposEstrada, nTamEstada, nTamEstada)

    End Sub

    Public Sub PulsaBoton(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Determine which button was clicked.

        Dim sName As String = CType(sender, Button).Name
        Dim nNumero As Integer = CType(sName.Substring("Button".Length), Integer)
    End Sub

End Class

Public Class ComboSinKeyUp
    ' no copia el KeyUp a los datagrid's
    Inherits ComboBox

    Public Sub New()

    End Sub

    ''' <summary>
    ''' 257 is the Win32 WM_KEYUP message.
    ''' </summary>
    Private WM_KEYUP As Integer = 257

    Protected Overrides Sub WndProc(ByRef m As Message)

        ' Dropping key-up before base processing means this combo never raises KeyUp.
        If m.Msg = WM_KEYUP Then
            Return
        End If

        MyBase.WndProc(m)

    End Sub
End Class
''' <summary>
''' Genera manejador de eventos que pasa a través las pares de color a usar en DataGrid
''' </summary>
''' <remarks></remarks>
Public Class RowColorEventArgs
    Inherits EventArgs

    Private _color As Color
    Private src As CurrencyManager
    Private row As Integer

    Public Sub New(ByVal col As Color, ByVal currManager As CurrencyManager, ByVal rowNum As Integer)
        _color = col
        src = currManager
        row = rowNum
    End Sub

    ''' <summary>
    ''' This is writable so a handler can return the colour to use for the row.
    ''' </summary>
    Property RowColor() As Color
        Get
            Return _color
        End Get

        Set(ByVal value As Color)
            _color = value
        End Set
    End Property

    ReadOnly Property Source() As CurrencyManager
        Get
            Return src
        End Get
    End Property

    ReadOnly Property RowIndex() As Integer
        Get
            Return row
        End Get
    End Property

End Class

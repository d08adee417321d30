Partial Public Class frmEstadillo

    ''' <summary>
    ''' The table shows esaSerie; with bSoloLectura its values cannot be edited or saved.
    ''' </summary>
    Public Sub New(ByVal esaSerie As clsSerieDatosTempo, ByVal bSoloLectura As Boolean)
        InitializeComponent()
        miSerie = esaSerie
        _soloLectura = bSoloLectura
    End Sub

    ''' <summary>
    ''' Writes the table (ID, date, value) into the sheet from row 2, columns 1 to 3, where
    ''' sacarDatosDesdeExcel reads it back. Rows beyond ExcellTopeFilas - 1 are not exported.
    ''' Dates go as Excel keeps them: day numbers, day 1 being fechaIniDeExcell.
    ''' </summary>
    Private Function cargaDatosEnExcell() As Boolean
        If oExcelApli Is Nothing OrElse oExcelHoja Is Nothing Then Return False
        fechaIniDeExcell = #12/31/1899#
        Dim nFilas As Integer = Math.Min(miTabla.Rows.Count, ExcellTopeFilas - 1)
        If nFilas = 0 Then Return True
        Dim oCursor As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor
        Dim aDatos(nFilas - 1, 2) As Object
        For nFila As Integer = 0 To nFilas - 1
            For nCol As Integer = 0 To 2
                aDatos(nFila, nCol) = miTabla.Rows(nFila)(nCol)
            Next
            aDatos(nFila, 1) = DateDiff(DateInterval.Day, fechaIniDeExcell, CDate(miTabla.Rows(nFila)(1))) + 1
        Next
        Dim oRango As Microsoft.Office.Interop.Excel.Range
        oRango = oExcelHoja.Range(oExcelHoja.Cells(2, 1), oExcelHoja.Cells(nFilas + 1, 3))
        oRango.Value2 = aDatos
        Me.Cursor = oCursor
        Return True
    End Function
End Class

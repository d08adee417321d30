' Estado compartido de la exportación a Excel que usa braraZo.funVarios (grid2Excel, excel2Tabla...).
Partial Public Module funDataBase

    ''' <summary>Aplicación, libro y hoja de Excel abiertos por la última exportación.</summary>
    Public oExcelApli As Object
    Public oExcelLibro As Object
    Public oExcelHoja As Object

    ''' <summary>
    ''' Cierra sin guardar el libro activo, sale de Excel y suelta las referencias, para que la
    ''' próxima exportación cree una aplicación nueva. Los errores al cerrar se ignoran.
    ''' </summary>
    Public Sub cerrarExcel()
        Try
            If oExcelApli IsNot Nothing Then
                If oExcelApli.ActiveWorkbook IsNot Nothing Then oExcelApli.ActiveWorkbook.Close(False)
                oExcelApli.Quit()
            End If
        Catch ex As Exception
        End Try
        oExcelHoja = Nothing
        oExcelLibro = Nothing
        oExcelApli = Nothing
    End Sub

End Module

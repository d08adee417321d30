Imports System.Data

Partial Public Module funDataBase

    ''' <summary>
    ''' Une dos tablas por sCampo1 (de tabla1) = sCampo2 (de tabla2): las columnas de tabla1 y,
    ''' detrás, las de tabla2 que no se llamen igual. Cada fila de tabla1 se une a la primera de
    ''' tabla2 que casa, en el orden de tabla1. sTipo "LEFT" guarda también las filas sin pareja
    ''' (con nulos); cualquier otro las deja fuera.
    ''' </summary>
    Public Function JoinTables(ByVal tabla1 As DataTable, ByVal tabla2 As DataTable, ByVal sCampo1 As String, ByVal sCampo2 As String, ByVal sTipo As String) As DataTable
        Dim ret As DataTable = tabla1.Clone()
        Dim aColus2 As New List(Of DataColumn)
        For Each dc As DataColumn In tabla2.Columns
            If Not ret.Columns.Contains(dc.ColumnName) Then
                ret.Columns.Add(dc.ColumnName, dc.DataType)
                aColus2.Add(dc)
            End If
        Next
        ' Primera fila de tabla2 para cada valor del campo de enlace
        Dim dicEnlace As New Dictionary(Of String, DataRow)
        For Each dr As DataRow In tabla2.Rows
            Dim sClave As String = Convert.ToString(dr(sCampo2))
            If Not dicEnlace.ContainsKey(sClave) Then dicEnlace.Add(sClave, dr)
        Next
        Dim bLeft As Boolean = String.Equals(Trim(sTipo), "LEFT", StringComparison.OrdinalIgnoreCase)
        For Each dr As DataRow In tabla1.Rows
            Dim drPar As DataRow = Nothing
            dicEnlace.TryGetValue(Convert.ToString(dr(sCampo1)), drPar)
            If drPar Is Nothing AndAlso Not bLeft Then Continue For
            Dim drNueva As DataRow = ret.NewRow()
            For Each dc As DataColumn In tabla1.Columns
                drNueva(dc.ColumnName) = dr(dc)
            Next
            If drPar IsNot Nothing Then
                For Each dc As DataColumn In aColus2
                    drNueva(dc.ColumnName) = drPar(dc)
                Next
            End If
            ret.Rows.Add(drNueva)
        Next
        Return ret
    End Function

End Module

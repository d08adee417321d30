''' <summary>
''' Keeps a DataTable of reserve intervals with start date, end date, an Integer count and a Single
''' reserve in hm³. Each call to añadir_intervalo_reserva adds one row and fills these four by
''' position. nueva_columna adds columns in pairs, a Single value and then a Boolean flag named with
''' a trailing "B". Last_column_index therefore returns the newest flag's index, which is the index
''' inserta_elemento_piezometria expects, since it writes the value one column to its left.
''' </summary>
Public Class CurvaLlenado

    Public tablacurvallenado As DataTable

    Public Sub New()
        tablacurvallenado = New DataTable
        tablacurvallenado.TableName = "latabla"
        Dim columna1 As New DataColumn("Fecha_inicial", GetType(Date))
        Dim columna2 As New DataColumn("Fecha_final", GetType(Date))
        Dim columna3 As New DataColumn("Num_Piezometros", GetType(Integer))
        Dim columna4 As New DataColumn("Reserva_hm³", GetType(Single))


        tablacurvallenado.Columns.Add(columna1)
        tablacurvallenado.Columns.Add(columna2)
        tablacurvallenado.Columns.Add(columna3)
        tablacurvallenado.Columns.Add(columna4)

    End Sub

    ''' <summary>
    ''' The given table is adopted by reference with no column setup, so it must already follow the
    ''' positional layout the methods below rely on.
    ''' </summary>
    Public Sub New(ByVal mitabla As DataTable)
        tablacurvallenado = mitabla
    End Sub

    Public Function Last_column_index() As Integer
        Return tablacurvallenado.Columns.Count - 1

    End Function

    ''' <summary>
    ''' Crea una nueva columna con una de tipo booleana asociada que guarda,
    ''' para cada valor si este se ha insertado.
    ''' </summary>
    ''' <param name="nombre">El identificador que va a tener la columna</param>
    Public Sub nueva_columna(ByVal nombre As String)
        Dim columna1 As New DataColumn(nombre, GetType(Single))
        Dim tipo As Type = Type.GetType("System.Boolean")
        Dim columnaB As New DataColumn(nombre + "B", tipo)

        Try
            tablacurvallenado.Columns.Add(columna1)
            tablacurvallenado.Columns.Add(columnaB)
        Catch ex As Exception
            MessageBox.Show("Es muy problable que ya haya agregado esta columna anteriormente")
        End Try

    End Sub

    Public Sub inserta_elemento_piezometria(ByVal elemento As Single, ByVal columna As Integer, ByVal añoini As Integer, ByVal añofin As Integer)
        For Each elemento_lista As DataRow In tablacurvallenado.Rows
            ' Rows match on years only, so every row with these start and end years is updated,
            ' and when no row matches the table is left unchanged.
            If CDate(elemento_lista(0)).Year = añoini And CDate(elemento_lista(1)).Year = añofin Then
                ' For example, after nueva_columna("P1") on a fresh table, P1 is index 4 and P1B
                ' is index 5, so columna 5 stores the value in P1 and True in P1B.
                elemento_lista(columna - 1) = elemento
                Dim ces As Boolean
                ces = True
                elemento_lista(columna) = ces
            End If
        Next
    End Sub

    Public Sub añadir_intervalo_reserva(ByVal fechaini As Date, ByVal fechafin As Date, ByVal puntosinvolucrados As Integer, ByVal reserva As Single)
        Dim vaina As DataRow = tablacurvallenado.NewRow
        tablacurvallenado.Rows.Add(vaina)
        tablacurvallenado.Rows.Item(tablacurvallenado.Rows.Count - 1).Item(0) = fechaini
        tablacurvallenado.Rows.Item(tablacurvallenado.Rows.Count - 1).Item(1) = fechafin
        tablacurvallenado.Rows.Item(tablacurvallenado.Rows.Count - 1).Item(2) = puntosinvolucrados
        tablacurvallenado.Rows.Item(tablacurvallenado.Rows.Count - 1).Item(3) = reserva
    End Sub


End Class

Public Class clsDisposer
    Implements IDisposable
    Private disposedValue As Boolean = False        ' Para detetar llamadas redundantes

    Private miLista As New List(Of IDisposable)

    Public Sub Add(disposable As IDisposable)
        ' Once disposed, the item is ignored and never disposed here. The caller keeps ownership
        ' of it.
        If (disposedValue = False) = False Then Exit Sub
        miLista.Add(disposable)
    End Sub

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Me.disposedValue Then Exit Sub
        If disposing Then
            ' Items are disposed in the order they were added. An item added twice gets Dispose
            ' called twice.
            For Each disposable In miLista
                disposable.Dispose()
            Next
            miLista.Clear()
        End If
        Me.disposedValue = True
    End Sub

    ' Se agrega este código para permitir implementar IDisposable correctamente.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' No cambie este código. Coloque el código de limpieza en Dispose(disposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class

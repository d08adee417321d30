' List of a graph's results held by the loads summary (funGrafoMuni.16); only declared there.
Friend Class clsListaMIN0
End Class

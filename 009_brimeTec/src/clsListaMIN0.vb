' List of a graph's results held by the loads summary (SALIDA_3, funGrafoMuni.SalidaDiaria.vb); only declared there.
Friend Class clsListaMIN0
End Class

Module EjemploFunCroquis
    Sub Ejecuta()
    End Sub
End Module

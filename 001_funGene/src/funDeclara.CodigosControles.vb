Partial Public Module funDeclara

    Partial Public Interface IFormuPop
        ''' <summary>Códigos de mnuPop: el número tras el guion bajo de cada botón de la lista.</summary>
        Enum tnPop
            nBiNuevo = 11
            nBiVerPozo = 13
            nBiQuitar = 14
            nBiQuitarTodos = 21
        End Enum
    End Interface

    Partial Public Interface IFormuChild
        ''' <summary>Número (tras el guion bajo) de cada caja de texto de los datos del proyecto.</summary>
        Enum tnCamposTexto
            nNombreProyecto = 10
            nLocalizacionProyecto = 11
            nResumenProyecto = 12
            nContrata = 13
            nDirector = 14
            nEmpresa = 15
            nFecha_Month = 16
            nFecha_Year = 17
            nClave = 18
        End Enum
    End Interface

End Module

Partial Public Class frmGrafico
    ''' <summary>Codes passed by muestraAyuda: 1 manual, 2 about (the help menu), 3 too few exact points.</summary>
    Public Enum eMsgAyuda As Integer
        Manual = 1
        AcercaDe = 2
        NoPuntos = 3
    End Enum
End Class

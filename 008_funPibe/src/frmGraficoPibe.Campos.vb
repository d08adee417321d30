Partial Public Class frmGraficoPibe

    ' Contenedor de los componentes del diseñador (ToolTip1, Timer1).
    Private components As System.ComponentModel.IContainer

    ' Rótulos que Establecer_Idioma lee de los recursos y cambiaInterpreta pone según el método.
    Private sRotu2_1 As String, sRotu2_2 As String
    Private sRotu3_1 As String, sRotu3_2 As String, sRotu3_3 As String
    Private sRotu61_1 As String, sRotu61_2 As String

    ' Permite o no el siguiente dibujo del gráfico.
    Private bSiDibujo As Boolean = False
    ' Dibujar, además del gráfico, el resto de elementos (dibujarResto).
    Private bVerResto As Boolean = False
    ' Se está arrastrando el separador.
    Private moviendo As Boolean = False
    ' Series del gráfico que se ofrecen en la lista de series.
    Private esaListaSeries As New ArrayList
    ' Alto de la leyenda del gráfico.
    Private nAltoLeyendaMapa As Integer = 110
    ' Página de la vista previa de impresión, guardada entre una vista y la siguiente.
    Private PageSettingsImagen As Printing.PageSettings

End Class

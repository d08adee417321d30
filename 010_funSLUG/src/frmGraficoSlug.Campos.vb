Partial Public Class frmGraficoSlug

    ' Contenedor de los componentes del diseñador (ToolTip1, Timer1).
    Private components As System.ComponentModel.IContainer

    Private nID As Integer
    Private sNombre As String

    ' Anchura mínima de la leyenda y del gráfico a cada lado del separador.
    Private Const tMinWidth As Integer = 125

    '----Para zoom
    Private aMapex() As funTrasero.funGraficos.vMapExtent, numExt As Integer
    Private bMuevePanta As Boolean
    Private objIzq As Panel, objDer As PictureBox

    ' Permite o no el siguiente dibujo del gráfico.
    Private bSiDibujo As Boolean = False
    ' Se está arrastrando el separador.
    Private moviendo As Boolean = False
    ' Área de la leyenda cuando se dibujó por última vez.
    Private nHectarea As Integer
    ' Página de la vista previa de impresión, guardada entre una vista y la siguiente.
    Private PageSettingsImagen As Printing.PageSettings

    Private oGrafico As funGDI.clsGrafico
    ' Posición vertical del ratón al pulsar en la leyenda.
    Private eY As Integer
    Private bHayExcel As Boolean

End Class

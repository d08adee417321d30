Imports System.Drawing

Partial Public Class clsGrafico

    ''' <summary>
    ''' Common start of every constructor: visible, no series, a title, an X axis and two
    ''' vertical axes (dibujarClase draws the second only while a visible series uses it), frame
    ''' and margins.
    ''' </summary>
    Private Sub iniciaClase()
        sNombre = APLI_TRASERO_ITEM_GRAFICO
        numID = 0
        nTipoSeries = funDeclara.Tipo_Serie.Temporal
        bVisible = True
        bHeCambiado = False
        bToyBorrao = False
        misSeries = New ArrayList
        nSerieAct = 0
        numInter = 1
        oTratamientoTemp = funDeclara.Tratamiento_Temporal.diario
        _formatoFecha = funTrasero.formatoFecha(oTratamientoTemp)
        _fechaInicio = Date.MaxValue
        _fechaFinal = Date.MinValue
        _tituloGrafico = New funGDI.clsTexto(0, 0, sNombre, New Font("Microsoft Sans Serif", 12, FontStyle.Bold), Color.Black, funGDI.AlineacionesTexto.CC, 0)
        oEjeX = New clsEje
        oEjeX.Nombre = APLI_TRASERO_ITEM_EJEX
        oEjeX.Orientacion = 0
        oEjeY = New clsEje
        oEjeY.Nombre = APLI_TRASERO_ITEM_EJEY
        oEjeY.Orientacion = 90
        oEjeY_2 = New clsEje
        oEjeY_2.Nombre = APLI_TRASERO_ITEM_EJEY
        oEjeY_2.Orientacion = 270
        marcoGrafica = True
        pintaCuadricula = True
        bordeSuperior = 40
        bordeInferior = 50
        bordeIzquierdo = 60
        bordeDerecho = 60
        sEsasNotas = ""
        sTituNotas = ""
        bHayDatos = False
    End Sub
End Class

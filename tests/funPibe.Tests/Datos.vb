Imports funPibe
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Datos
    Function medida(nMinu As Single, nNivel As Single?) As oMedida
        Return New oMedida With {.Minu = nMinu, .Nivel = nNivel, .Observa = "", .Util = True}
    End Function

    Function ensayoConEscalones(ParamArray escalones() As Single) As clsEnsayoBombeo
        Dim oEnsayo As New clsEnsayoBombeo(Nothing) With {.FechaInicio = New Date(2024, 1, 1)}
        For i As Integer = 0 To escalones.Length - 1 Step 2
            oEnsayo.aBombeo.Add(New funGene.funDeclara.vDatos With {.nHasta = escalones(i), .nDatoS = escalones(i + 1), .bUtil = True})
        Next
        Return oEnsayo
    End Function
End Module

Imports funPibe
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Datos
    ''' <summary>
    ''' Every reading built here is marked usable with an empty remark; the level is nullable, so a
    ''' reading can have no value.
    ''' </summary>
    Function medida(nMinu As Single, nNivel As Single?) As oMedida
        Return New oMedida With {.Minu = nMinu, .Nivel = nNivel, .Observa = "", .Util = True}
    End Function

    ' Raises on the control the mouse event sEvento ("MouseClick", "MouseDown"...) of the button at p, as a
    ' click there does.
    Sub raton(c As System.Windows.Forms.Control, sEvento As String, boton As System.Windows.Forms.MouseButtons, p As Drawing.Point)
        ' Reflection reaches Control's non-public On method named by sEvento, passing one click at
        ' p with no wheel delta.
        GetType(System.Windows.Forms.Control).GetMethod("On" & sEvento, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(c, {New System.Windows.Forms.MouseEventArgs(boton, 1, p.X, p.Y, 0)})
    End Sub

    ''' <summary>
    ''' Arguments come in pairs of end minute and flow, so (60, 5, 120, 8) gives 5 up to minute 60
    ''' and 8 up to 120, and the count must be even. Every step is usable, and the test starts at
    ''' midnight on 1 January 2024.
    ''' </summary>
    Function ensayoConEscalones(ParamArray escalones() As Single) As clsEnsayoBombeo
        Dim oEnsayo As New clsEnsayoBombeo(Nothing) With {.FechaInicio = New Date(2024, 1, 1)}
        For i As Integer = 0 To escalones.Length - 1 Step 2
            oEnsayo.aBombeo.Add(New funGene.funDeclara.vDatos With {.nHasta = escalones(i), .nDatoS = escalones(i + 1), .bUtil = True})
        Next
        Return oEnsayo
    End Function
End Module

Imports funHidro

Public Class funHidroTests
    <Fact>
    Sub PasaUTMaGEO_DaLongitudYLatitud()
        ' Madrid, zone 30: about 3º42' W, 40º25' N.
        Dim s As String = pasaUTMaGEO(440000.0, 4474000.0, 30)
        ' The pattern expects degrees, minutes and whole seconds for longitude and then latitude.
        ' Each is followed by its hemisphere letter and a space, so the string ends in a space.
        Assert.Matches("^3º4[0-9]'\d+ W 40º2[0-9]'\d+ N $", s)
    End Sub

    <Fact>
    Sub PasaUTMaGEO_TextoVacioONoNumerico()
        ' The string overload gives an empty result for empty or non-numeric easting text, and a
        ' non-empty one for valid numbers.
        Assert.Equal("", pasaUTMaGEO("", "4474000", "30"))
        Assert.Equal("", pasaUTMaGEO("abc", "4474000", "30"))
        Assert.NotEqual("", pasaUTMaGEO("440000", "4474000", "30"))
    End Sub

    <Fact>
    Sub EnumToString_HuecosDeCodigoYIdioma()
        Assert.Equal("Manantial", funDeclara.EnumToString(funDeclara.tipo_captacion.Manantial))
        ' A code of 2 is expected to read as "Desconocido". A name written without its accent,
        ' Rotopercusion, is expected to be shown with it.
        Assert.Equal("Desconocido", funDeclara.EnumToString(CType(2, funDeclara.tipo_captacion)))
        Assert.Equal("Rotopercusión", funDeclara.EnumToString(funDeclara.metodo_perforacion.Rotopercusion))
        Try
            funDeclara.IdiomaDeLaLibreria = "en-US"
            Assert.Equal("Spring", funDeclara.EnumToString(funDeclara.tipo_captacion.Manantial))
            Assert.Equal("A well already exists with the same inventory number", funDeclara.APLI_HIDRO_AVISO128)
            ' An unknown culture falls back to es-ES and the texts return to Spanish. Finally
            ' restores es-ES because the language setting is shared by every later test.
            funDeclara.IdiomaDeLaLibreria = "xx-XX"
            Assert.Equal("es-ES", funDeclara.IdiomaDeLaLibreria)
            Assert.Equal("Manantial", funDeclara.EnumToString(funDeclara.tipo_captacion.Manantial))
        Finally
            funDeclara.IdiomaDeLaLibreria = "es-ES"
        End Try
    End Sub

    <Fact>
    Sub ClonaClase_CopiaDatosYFotos()
        Dim p As New clsPuntoDalronia("1234", "5", "0001")
        p.Tipo = funDeclara.tipo_captacion.Pozo
        p.Nivel = "12"
        p.Fotos.Add(New funGene.funDeclara.vFoto(7))
        ' The clone must carry type, level and photos, with the photo list a new list holding the
        ' same Id, so changing one point's photos leaves the other's alone.
        Dim q As clsPuntoDalronia = p.clonaClase()
        Assert.Equal(funDeclara.tipo_captacion.Pozo, q.Tipo)
        Assert.Equal("12", q.Nivel)
        Assert.Equal(7, q.Fotos.Single().Id)
        Assert.NotSame(p.Fotos, q.Fotos)
    End Sub
End Class

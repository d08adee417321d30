Imports funGene

Public Class ArchivoDeRegistrosTests
    ' A record of two lines comes back as it was written, its last line included.
    <Fact>
    Public Sub RegistroDeVariasLineasSeGrabaYSeLee()
        Dim sRuta As String = IO.Path.Combine(IO.Path.GetTempPath(), "funGeneTest.mpr")
        Dim oEscribe As New clsLineFile()
        Assert.Equal(0, oEscribe.CreaArchivo(sRuta))
        oEscribe.EscribeParentesis("Vista.5|   Nombre: ""Pozos""")
        oEscribe.CierraArchivo()
        Dim oLee As New clsLineFile()
        Assert.True(oLee.AbrirArchivo(sRuta))
        Assert.Equal("Vista.5|   Nombre: ""Pozos""", oLee(0))
        oLee.CierraArchivo()
    End Sub
End Class

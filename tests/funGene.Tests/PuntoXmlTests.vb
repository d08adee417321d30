Imports System.Globalization
Imports System.Threading
Imports System.Xml
Imports funGene

Public Class PuntoXmlTests
    ' The point's date is written day/month/year; a machine set to English reads it back the same.
    <Fact>
    Public Sub FechaDelPuntoSeLeeDiaMesAnyo()
        Dim oCultura As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Try
            Dim doc As New XmlDocument
            doc.LoadXml("<punto><nombre>Pozo 1</nombre><fechaDatos>05/03/2024</fechaDatos></punto>")
            Dim oPunto As New clsGeoPunto
            Assert.True(oPunto.DeSerializaXML(1, "/punto/", doc))
            Assert.Equal(New Date(2024, 3, 5), oPunto.FechaDatos)
        Finally
            Thread.CurrentThread.CurrentCulture = oCultura
        End Try
    End Sub
End Class

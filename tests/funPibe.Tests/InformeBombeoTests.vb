Imports funPibe

''' <summary>
''' The pumping test's readings listing (imprimePagina3), as frmInforme prints it, written by the Word
''' stand-in as a text file in the documents folder, read and deleted here.
''' </summary>
Public Class InformeBombeoTests
    Private Shared Function TextoDelListado(oEnsayo As clsEnsayoBombeo) As String
        Dim sDocs = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Dim antes = Now.AddSeconds(-1)
        Dim oDirDatos As New funGene.clsArchivo(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Datos", "Estadillo.dot"), "", "", "")
        imprimePagina3(oDirDatos, oEnsayo, New clsInterpreta(oEnsayo), 10, False)
        Dim informe = New IO.DirectoryInfo(sDocs).GetFiles("Document*.txt").Where(Function(f) f.LastWriteTime >= antes).OrderBy(Function(f) f.LastWriteTime).Last()
        Dim sTexto = IO.File.ReadAllText(informe.FullName)
        informe.Delete()
        Return sTexto
    End Function

    ' A first reading with no level yet: the listing still holds every reading, the drawdowns taken
    ' from 0 as the sheet takes them.
    <Fact>
    Public Sub Listado_con_la_primera_lectura_sin_nivel()
        Dim oEnsayo = ensayoConEscalones(60, 4)
        oEnsayo.PozoBombeo.LasMedidas = New ArrayList From {medida(0, Nothing), medida(5, 47.41F), medida(60, 47.66F)}
        Assert.Contains(vbTab & "60" & vbTab & funGene.CambiaComita2(47.66F.ToString) & vbTab, TextoDelListado(oEnsayo))
    End Sub

    ' A last pumping stage left open (no end) keeps its flow for the later readings.
    <Fact>
    Public Sub Listado_con_el_ultimo_escalon_abierto()
        Dim oEnsayo = ensayoConEscalones(60, 4)
        oEnsayo.aBombeo.Add(New funGene.funDeclara.vDatos With {.nDesde = 60, .nDatoS = 7, .bUtil = True})
        oEnsayo.PozoBombeo.LasMedidas = New ArrayList From {medida(0, 47), medida(5, 47.41F), medida(90, 47.66F)}
        Assert.Contains(vbTab & "90" & vbTab & funGene.CambiaComita2(47.66F.ToString) & vbTab & funGene.CambiaComita2(0.66F.ToString) & vbTab & "7" & vbTab, TextoDelListado(oEnsayo))
    End Sub
End Class

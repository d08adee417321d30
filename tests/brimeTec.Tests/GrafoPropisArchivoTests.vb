Imports System.Reflection
Imports System.Windows.Forms
Imports brimeTec
Imports brimeTec.funCapas
Imports brimeTec.funGrafos

Public Class GrafoPropisArchivoTests
    ' Starting a new model and cancelling its dialog keeps the model that was open.
    <Fact>
    Public Sub CancelledNewModelKeepsTheOpenOne()
        Dim proyecto As New clsProyectoMisSapos(GetType(GrafoPropisArchivoTests).Assembly)
        Dim vista As New clsVista(proyecto)
        proyecto.nuevoItem(vista, "Pozos", True, 0, 0, 400, 300)
        Assert.True(vista.AddCapa(TipoCapa.tipoShape, ProyectoTests.CapaPozos(ProyectoTests.DirNuevo())))
        Dim grafo As New clsCapaGrafo("Cuenca")
        ' The graph holds one dam node.
        grafo.Add(New clsGrafoEleNodo(TipoNodos.Presa), False)
        Using fVista As New frmVistaSimple(vista), frm As New frmGrafoPropis(fVista, grafo, False, ProyectoTests.DirNuevo())
            frm.Show()
            Application.DoEvents()
            ' Holds the model that is open before the menu click, to compare by reference
            ' afterwards.
            Dim abierto = frm.Grafo
            ' The new model's dialog is cancelled as soon as it is up.
            Dim reloj As New Timer With {.Interval = 200}
            AddHandler reloj.Tick, Sub()
                                       For Each f As Form In Application.OpenForms
                                           ' The timer is stopped before the click, so a later
                                           ' tick can never press the button again.
                                           If TypeOf f Is frmGrafoNuevo Then reloj.Stop() : CType(f.Controls.Find("BAceptar_0", True)(0), Button).PerformClick() : Exit For
                                       Next
                                   End Sub
            reloj.Start()
            ' The File > New item is a private field, read by reflection. Its click opens the new
            ' model dialog, and the timer answers that dialog.
            CType(GetType(frmGrafoPropis).GetField("_mnuArchiNuevo", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), ToolStripMenuItem).PerformClick()
            reloj.Dispose()
            ' Assert.Same requires the very same graph object, not an equal copy.
            Assert.Same(abierto, frm.Grafo)
        End Using
    End Sub
End Class

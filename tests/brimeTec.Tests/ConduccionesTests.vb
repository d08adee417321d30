Imports System.Drawing
Imports System.IO
Imports brimeTec
Imports brimeTec.funCapas
Imports funGene

' Forms are built on one thread at a time (the assembly's CollectionBehavior, in FormsOpenTests.vb): Mono's WinForms
' fails natively when two test classes build them at once.

Public Class ConduccionesTests
    ' The pipes database of a network layer: with no file chosen yet, conectaBD_Tubos looks for
    ' Conducciones.mdb in the data folder and asks for the connection (cancelled here: there is no
    ' Access engine).
    <Fact>
    Public Sub ConexionDeConduccionesPideLaBaseDeDatos()
        brimeTec.DirDatos = New clsArchivo(ProyectoTests.DirNuevo() & IO.Path.DirectorySeparatorChar, "", "", "")
        Dim vistos As New List(Of String)
        Dim botones As Func(Of Windows.Forms.Control, IEnumerable(Of Windows.Forms.Button)) = Nothing
        botones = Function(c) c.Controls.OfType(Of Windows.Forms.Button).Concat(c.Controls.Cast(Of Windows.Forms.Control).SelectMany(botones))
        ' Answers each dialog as a user would: No to the retry question, Cancelar to the connection.
        Dim cierra As EventHandler = Sub()
                                         For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList
                                             vistos.Add(f.GetType.Name)
                                             Dim b = botones(f).FirstOrDefault(Function(x) x.DialogResult = Windows.Forms.DialogResult.No OrElse x.Text.Replace("&", "") = "No" OrElse x.Text.Replace("&", "") = "Cancelar")
                                             If b IsNot Nothing Then b.PerformClick()
                                         Next
                                     End Sub
        AddHandler Windows.Forms.Application.Idle, cierra
        Try
            Assert.False(funGrafos.conectaBD_Tubos())
        Finally
            RemoveHandler Windows.Forms.Application.Idle, cierra
        End Try
        Assert.Contains("frmProConexBD", vistos)
        Assert.EndsWith("Conducciones.mdb", funGrafos.archiConducciones.NombreCompleto)
    End Sub
End Class

Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports ralnoNor

Public Class frmFotosTests

    ' One folder's photos shown and then another folder's: the first folder's full-size photos are
    ' released (disposed), not kept open with their files.
    <Fact>
    Public Sub OtraCarpetaLiberaLasFotosAnteriores()
        Dim carpetas = {Path.Combine(Path.GetTempPath(), "frmFotosTests_A"), Path.Combine(Path.GetTempPath(), "frmFotosTests_B")}
        For Each c In carpetas
            Directory.CreateDirectory(c)
            File.WriteAllText(Path.Combine(c, "Fotos.txt"), "01: Presa" & vbCrLf)
            ' The form asks for <folder>\01.jpg: under Mono its lookup reads the backslash as a
            ' separator and the image load does not, so the photo is written under both names.
            Using b As New Bitmap(40, 30)
                b.Save(Path.Combine(c, "01.jpg"), Imaging.ImageFormat.Jpeg)
                b.Save(c & "\01.jpg", Imaging.ImageFormat.Jpeg)
            End Using
        Next
        Using f As New frmFotos
            f.DirFotos = New funGene.clsArchivo(Path.Combine(carpetas(0), "Fotos.txt"))
            Dim primera = DirectCast(DirectCast(GetType(frmFotos).GetField("misFotos", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), ArrayList)(0), Image)
            f.DirFotos = New funGene.clsArchivo(Path.Combine(carpetas(1), "Fotos.txt"))
            Assert.Throws(Of ArgumentException)(Function() primera.Width)
        End Using
    End Sub
End Class

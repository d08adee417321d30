Imports braraZo
Imports funGene

Public Class DialogosAceptanTests
    ' Presses the named button from a timer once the dialog is up, as the user would.
    Private Shared Function PulsaEnDialogo(f As Form, sBoton As String) As DialogResult
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               CType(f.Controls.Find(sBoton, True)(0), Button).PerformClick()
                           End Sub
        t.Start()
        Dim r As DialogResult = f.ShowDialog()
        t.Dispose()
        Return r
    End Function

    ' Under Mono, setting DialogResult raises FormClosing at once: Accept must allow the close first.
    <Fact>
    Public Sub AceptarDevuelveOK()
        Using f As New frmColorPicker({Color.Red}) With {.ShowInTaskbar = False}
            Assert.Equal(DialogResult.OK, PulsaEnDialogo(f, "BAceptar_1"))
        End Using
        Dim oArchi As New clsArchivo(IO.Path.Combine(IO.Path.GetTempPath(), "braraZoNoEsta.txt"))
        Using f As New frmArchivo(oArchi, False, 1) With {.ShowInTaskbar = False}
            Assert.Equal(DialogResult.OK, PulsaEnDialogo(f, "BAceptar_1"))
        End Using
        Using f As New frmNombre("t", "r", "abc") With {.ShowInTaskbar = False}
            Assert.Equal(DialogResult.OK, PulsaEnDialogo(f, "BAceptar_1"))
        End Using
    End Sub
End Class

Public Class RejillaImpresaTests
    ' A printed cell's value lies inside its own cell, left- or right-aligned, within the row's height.
    <Fact>
    Public Sub ValoresDentroDeSuCelda()
        Dim dt As New DataTable("t")
        dt.Columns.Add("a") : dt.Columns.Add("b")
        dt.Rows.Add("MMMM", "MMMM")
        Using g As New ctlDataGrid With {.HeaderForeColor = Color.Black}
            g.BindingContext = New BindingContext
            g.DataSource = dt
            Dim ts As New ctlDataGridTableStyle(g, "t")
            ts.GridColumnStyles.Add(New ctlDataGridTextBoxColumn(ts, "a") With {.Alignment = HorizontalAlignment.Left})
            ts.GridColumnStyles.Add(New ctlDataGridTextBoxColumn(ts, "b") With {.Alignment = HorizontalAlignment.Right})
            g.TableStyles.Add(ts)
            Using bmp As New Bitmap(400, 100), Gr As Graphics = Graphics.FromImage(bmp)
                Gr.Clear(Color.White)
                Dim celdas = {New RectangleF(100, 30, 100, 20), New RectangleF(200, 30, 100, 20)}
                g.pintaTextoDatos(Gr, celdas(0), 0, 0)
                g.pintaTextoDatos(Gr, celdas(1), 1, 0)
                Dim tinta = From x In Enumerable.Range(0, 400), y In Enumerable.Range(0, 100)
                            Where bmp.GetPixel(x, y).R < 128 Select New Point(x, y)
                For i As Integer = 0 To 1
                    Dim c As RectangleF = celdas(i)
                    Dim enCelda = tinta.Where(Function(p) p.X >= c.Left AndAlso p.X < c.Right).ToList
                    Assert.NotEmpty(enCelda)
                    Assert.True(enCelda.Min(Function(p) p.Y) >= c.Top AndAlso enCelda.Max(Function(p) p.Y) < c.Bottom)
                Next
                Assert.DoesNotContain(tinta, Function(p) p.X < 100 OrElse p.X >= 300)
            End Using
        End Using
    End Sub
End Class

Public Class BuscaArchivoTests
    ' A file moved into a subfolder of its own folder is found there, without asking the user.
    <Fact>
    Public Sub SeBuscaBajoLaCarpetaDelArchivo()
        Dim sCarpeta As String = IO.Path.Combine(IO.Path.GetTempPath(), "braraZoBusca")
        IO.Directory.CreateDirectory(IO.Path.Combine(sCarpeta, "sub"))
        IO.File.WriteAllText(IO.Path.Combine(sCarpeta, "sub", "perdido22.txt"), "")
        Dim oArchi As New clsArchivo(IO.Path.Combine(sCarpeta, "perdido22.txt"))
        ' Should the search miss, the dialog that asks for the file is cancelled.
        Dim t As New Timer With {.Interval = 1000}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               CType(Application.OpenForms(0).Controls.Find("BAceptar_0", True)(0), Button).PerformClick()
                           End Sub
        t.Start()
        Assert.Equal(2, CInt(fExisteArchi(oArchi)))
        t.Dispose()
        Assert.Equal(IO.Path.Combine(sCarpeta, "sub", "perdido22.txt"), oArchi.NombreCompleto)
    End Sub
End Class

Public Class CalendarioTests
    ' The year calendar draws its months (Mono paints MonthCalendar in managed code).
    <Fact>
    Public Sub CalendarioPintaSusMeses()
        Using c As New __ctlCalendario With {.Size = New Size(700, 500)}
            Using bmp As New Bitmap(c.Width, c.Height)
                c.DrawToBitmap(bmp, New Rectangle(0, 0, c.Width, c.Height))
                Dim nTinta = (From x In Enumerable.Range(0, c.Width \ 2), y In Enumerable.Range(0, c.Height \ 2)
                              Where bmp.GetPixel(x * 2, y * 2).GetBrightness < 0.5).Count
                Assert.True(nTinta > 100, nTinta.ToString)
            End Using
        End Using
    End Sub
End Class

Imports System.Windows.Forms
Imports ralnoNor

Public Class MuestraTablaFormTests

    ' Typing in the search box of the reserves' evolution table passes over the months with no
    ' reserve (null) and stops on the first that matches.
    <Fact>
    Public Sub BusquedaSaltaLosMesesSinReserva()
        Dim ds As New DataSet
        Dim t = ds.Tables.Add("TE_A1")
        t.Columns.Add("Fecha", GetType(Date)) : t.Columns.Add("Reserva_hm³", GetType(Single))
        t.Rows.Add(#1/1/2001#, DBNull.Value) : t.Rows.Add(#2/1/2001#, 11.5F) : t.Rows.Add(#3/1/2001#, 12.5F)
        Using f As New MuestraTablaForm(ds)
            f.Show()
            Application.DoEvents()
            f.ToolStripComboBox1.Text = "Reserva_hm³"
            f.ToolStripTextBox2.Text = "12"
            Assert.Equal("3 de 3", f.ToolStripTextBox1.Text)
        End Using
    End Sub
End Class

Imports System.Reflection
Imports System.Windows.Forms
Imports ralnoNor

Public Class EstimacionIndirectaFormTests

    ' Both levels lie above the curve's top row (120 m, 9 hm³): each reserve goes on along the
    ' last segment (110 m, 5 hm³ to 120 m, 9 hm³), 13 hm³ at 130 m and 11 hm³ at 125 m.
    <Fact>
    Public Sub NivelesSobreLaCurvaSiguenSuUltimoTramo()
        Dim t As New DataTable
        t.Columns.Add("Reserva_hm³", GetType(Single)) : t.Columns.Add("P1", GetType(Single))
        t.Rows.Add(0, 100) : t.Rows.Add(5, 110) : t.Rows.Add(9, 120)
        Using uso As New frmUsoCurvaLlenado(t), f As New EstimacionIndirectaForm(uso),
              responde As New Timer With {.Interval = 200, .Enabled = True}
            uso.TextBoxa.Text = "0" : uso.TextBoxb.Text = "1" : uso.TextBoxn.Text = "1"
            Dim textos As New List(Of String)
            AddHandler responde.Tick, Sub()
                                          For Each d In Application.OpenForms.Cast(Of Form).Where(Function(m) m.GetType.Name = "MessageBoxForm").ToList()
                                              textos.Add(CStr(d.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(d)))
                                              d.Close()
                                          Next
                                      End Sub
            f.Show()
            f.ComboBox1.Items.Add("P1") : f.ComboBox1.SelectedIndex = 0
            f.NumericUpDown1.Value = 130 : f.NumericUpDown2.Value = 125
            f.Button2.PerformClick()
            Assert.Equal({2.0F.ToString & " hm³"}, textos)
        End Using
    End Sub
End Class

Imports System.Windows.Forms
Imports funHidro

Public Class DatosPuntoTests
    ' A project as the inventory jobs hand one over; the form only reads its settings.
    Private Class ProyectoInventario
        Inherits clsProyectoHidro
        Public Overrides Function clonaClase() As funGene.clsProyecto
            Return Me
        End Function
        Public Overrides Function ficheroEscribe(ByVal eseArchivo As funGene.clsArchivo) As Boolean
            Return True
        End Function
        Public Overrides Function ficheroLee(ByVal eseArchivo As funGene.clsArchivo) As Boolean
            Return True
        End Function
        Public Overrides Function guardar() As Boolean
            Return True
        End Function
        Public Overrides Function sePuedeCerrar() As Boolean
            Return True
        End Function
    End Class

    ' Editing a water point opens the point's form with its data on the first page, and the page
    ' gets its room (a 60x40 panel sent Mono's window manager into an endless resize: stack overflow).
    <Fact>
    Public Sub DatosPuntoAbreConSusDatos()
        Dim punto As New clsPuntoDalronia("2317", "4", "0001") With {.Nombre = "Pozo del Molino", .Profundidad = 60, .Nivel = "12"}
        Using f As New frmDatosPunto(New ProyectoInventario, punto, False, False)
            f.Show()
            Application.DoEvents()
            Dim pagina = f.Controls.Find("panCen", True)(0).Controls(0)
            Assert.Equal("Pozo del Molino", CType(pagina.Controls.Find("txtDatos_10", True)(0), TextBox).Text)
            Assert.Equal("60", CType(pagina.Controls.Find("txtDatos_22", True)(0), TextBox).Text)
            Assert.True(pagina.Width >= 812 AndAlso pagina.Height >= 553, pagina.Size.ToString)
            Assert.True(f.Width <= 1024 AndAlso f.Height <= 768, f.Size.ToString)
        End Using
    End Sub

    ' Cancel with unsaved changes, answering Yes to save them, ends the dialog with OK.
    <Fact>
    Public Sub CancelarYGuardarDevuelveOK()
        Dim punto As New clsPuntoDalronia("2317", "4", "0001") With {.Nombre = "Pozo del Molino"}
        Using f As New frmDatosPunto(New ProyectoInventario With {.SePuedeEscribirBDInventario = True}, punto, False, False),
              t As New Timer With {.Interval = 100}
            f.Show() : Application.DoEvents()
            Dim chk = CType(f.Controls.Find("chkDatos_1", True)(0), CheckBox)
            chk.Checked = Not chk.Checked
            ' The save prompt is answered Yes.
            AddHandler t.Tick, Sub() Application.OpenForms.OfType(Of Form).Where(Function(m) m IsNot f AndAlso m.Modal).ToList.ForEach(Sub(m) m.DialogResult = DialogResult.Yes)
            t.Start()
            CType(f.Controls.Find("btnAceptar_0", True)(0), Button).PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
    End Sub

    ' Writes with the class's own writer and reads the text back, as a saved file is read.
    Private Function guardaYLee(ByVal escribe As Action(Of Xml.XmlTextWriter)) As Xml.XmlDocument
        Dim sw As New IO.StringWriter
        Using w As New Xml.XmlTextWriter(sw)
            w.WriteStartElement("Proyecto")
            escribe(w)
            w.WriteEndElement()
        End Using
        Dim doc As New Xml.XmlDocument
        doc.LoadXml(sw.ToString)
        Return doc
    End Function

    ' A project's data and a point's data with "&" and "<" load as they were saved.
    <Fact>
    Public Sub DatosConAmpersandSeLeenComoSeGuardaron()
        Dim proyecto As New ProyectoInventario With {.sEmpresa = "Pérez & Hijos", .sResumen = "nivel < 5 m"}
        Dim leido As New ProyectoInventario
        Assert.True(leido.DeSerializaXML_Datos("/Proyecto", guardaYLee(Sub(w) proyecto.SerializaXML_Datos(w))))
        Assert.Equal("Pérez & Hijos", leido.sEmpresa)
        Assert.Equal("nivel < 5 m", leido.sResumen)
        Dim punto As New clsPuntoDalronia("2317", "4", "0001") With {.Propietario = "Riegos López & Cía", .MarcaBomba = "<sin marca>"}
        Dim otro As New clsPuntoDalronia
        Assert.True(otro.DeSerializaXML(0, "/Proyecto/", guardaYLee(Sub(w) punto.SerializaXML(w))))
        Assert.Equal("Riegos López & Cía", otro.Propietario)
        Assert.Equal("<sin marca>", otro.MarcaBomba)
    End Sub
End Class

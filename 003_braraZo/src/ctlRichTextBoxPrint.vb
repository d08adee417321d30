Imports System.ComponentModel
Imports System.Drawing.Printing

' _________________________________________________________________
' RichTextBox que sabe imprimir su contenido (Print), repartiendo el
' texto en tantas páginas como haga falta
' _________________________________________________________________
<ToolboxItem(True)> _
Public Class ctlRichTextBoxPrint
    Inherits System.Windows.Forms.RichTextBox

    Private nCaracter As Integer

    ''' <summary>Imprime el texto en la impresora por defecto.</summary>
    Public Sub Print()
        Using doc As New PrintDocument
            AddHandler doc.BeginPrint, AddressOf empiezaImpresion
            AddHandler doc.PrintPage, AddressOf imprimePagina
            doc.Print()
        End Using
    End Sub

    Private Sub empiezaImpresion(ByVal sender As Object, ByVal e As PrintEventArgs)
        nCaracter = 0
    End Sub

    ''' <summary>
    ''' Pinta en el área de márgenes lo que cabe del texto desde nCaracter y dice si quedan más
    ''' páginas. Devuelve el número de caracteres pintados.
    ''' </summary>
    Friend Function pintaPagina(ByVal g As Graphics, ByVal rArea As RectangleF, ByRef bMasPaginas As Boolean) As Integer
        Dim sTexto As String = Me.Text.Substring(Math.Min(nCaracter, Me.Text.Length))
        Dim nCaben As Integer, nLineas As Integer
        Using sf As New StringFormat(StringFormatFlags.LineLimit)
            g.MeasureString(sTexto, Me.Font, rArea.Size, sf, nCaben, nLineas)
            Using b As New SolidBrush(Me.ForeColor)
                g.DrawString(sTexto, Me.Font, b, rArea, sf)
            End Using
        End Using
        nCaracter += nCaben
        bMasPaginas = (nCaben > 0 AndAlso nCaracter < Me.Text.Length)
        Return nCaben
    End Function

    Private Sub imprimePagina(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim bMas As Boolean
        pintaPagina(e.Graphics, e.MarginBounds, bMas)
        e.HasMorePages = bMas
    End Sub

End Class

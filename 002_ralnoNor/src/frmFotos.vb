' Shows the photos listed in a text index file, one per line as "name: caption", with each name
' giving a .jpg in the index's folder. Assigning DirFotos rebuilds the view: it disposes the old
' controls and images, then loads the full images into misFotos and the captions into susTitus. It
' then stacks a thumbnail and a numbered label for each photo inside picFotos. Clicking a
' thumbnail shows the full image in one shared enlarged-photo form. The scrollbar moves picFotos
' up and down, and closing the form raises Sacabo.
Imports funGene
Imports funGene.funGene
Imports funGene.funMates
Imports funGene.funMisce

Imports System.IO

Public Class frmFotos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the single window that Instance hands out.
    ''' </summary>
    Private Shared ChildInstance As frmFotos = Nothing

    Private miArchivo As clsArchivo

    ''' <summary>
    ''' misFotos and susTitus are parallel lists, and an index into them equals the number in the
    ''' thumbnail's name "picFoto_i".
    ''' </summary>
    Private misFotos As ArrayList
    Private susTitus As ArrayList
    ''' <summary>
    ''' True only while visualizaFotos lays out the photos, so picFotos_Resize recalculates the
    ''' scrollbar only when the new panel height is set.
    ''' </summary>
    Private bMeMeto As Boolean
    Private WithEvents fFotosAmpli As frmFotoAmpliada

    Public Event Sacabo()
    Public Property DirFotos As clsArchivo
        Get
            Return miArchivo
        End Get
        Set(value As clsArchivo)
            ' Assigning the same object again does not reload, but any different object does, even
            ' if it has the same path.
            If miArchivo IsNot value Then
                miArchivo = value
                visualizaFotos()
            End If
        End Set
    End Property

    Public Shared Function Instance() As frmFotos
        ' Creates a new window when none exists yet or the last one was closed and disposed.
        If ChildInstance Is Nothing OrElse ChildInstance.IsDisposed Then
            ChildInstance = New frmFotos()
        End If
        ChildInstance.BringToFront()
        Return ChildInstance
    End Function
    Private Sub visualizaFotos()
        Dim strLinea As String
        Dim esaRuta As String
        Dim strTitu As String
        Dim nPos, i As Integer
        Dim mySR As StreamReader
        Dim laFoto As Image
        Dim dDif As Integer = 20    'distancia en pixels entre foto y foto
        Dim oPicF As PictureBox
        Dim miIndex As Integer
        Dim oLbl As Label
        Dim esaHeight As Integer
        Dim esaWidth As Integer
        ' Thumbnails are 215 high and CInt(215 * 1.33) = 286 wide, whatever the photo's own
        ' proportions.
        Const miR As Double = 1.33
        Dim miCursor As Cursor
        Dim laY As New IntPtr
        Dim misTop As Integer = dDif

        esaHeight = 215
        esaWidth = CInt(esaHeight * miR)

        miCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        ' Goes backwards because each removal shifts the later indices down.
        For miIndex = picFotos.Controls.Count - 1 To 0 Step -1
            Dim oCtl As Control = picFotos.Controls.Item(miIndex)
            picFotos.Controls.Remove(oCtl)
            If TypeOf oCtl Is PictureBox AndAlso DirectCast(oCtl, PictureBox).Image IsNot Nothing Then DirectCast(oCtl, PictureBox).Image.Dispose()
            oCtl.Dispose()
        Next miIndex
        ' The full-size photos of the folder shown before are released too, so their files are not
        ' kept open.
        If misFotos IsNot Nothing Then
            For Each laFoto In misFotos
                laFoto.Dispose()
            Next
        End If

        ' If the index file cannot be opened, the panel stays empty and no error is raised.
        Try
            mySR = New StreamReader(miArchivo.NombreCompleto, System.Text.Encoding.Default, False)
        Catch myE As Exception
            Cursor.Current = miCursor
            Exit Sub
        End Try

        misFotos = New ArrayList
        susTitus = New ArrayList

        Try
            While mySR.EndOfStream = False
                strLinea = mySR.ReadLine
                nPos = InStr(strLinea, ":", CompareMethod.Binary)
                ' The colon must be at position 1 to 9. For example, "12: Beach" gives nPos 3,
                ' file "12.jpg" in the index folder and caption "Beach". Lines without a colon are
                ' skipped.
                If nPos > 0 AndAlso nPos < 10 Then
                    esaRuta = miArchivo.PathBarra() & Trim(Mid(strLinea, 1, nPos - 1)) & ".jpg"
                    strTitu = Trim(Mid(strLinea, nPos + 1))
                    ' Entries whose .jpg is not found are skipped, so the numbering counts only
                    ' photos that were found.
                    If Trim(esaRuta) <> "" AndAlso buscaDir(esaRuta, FileAttribute.Normal) <> "" Then
                        ' Full-size images are kept so that a click can show them enlarged.
                        laFoto = Image.FromFile(esaRuta)
                        misFotos.Add(laFoto)
                        susTitus.Add(strTitu)
                    End If
                End If
            End While
        Catch
            ' A read failure restores the cursor and passes the exception on, and the Finally
            ' still closes the reader.
            Cursor.Current = miCursor
            Throw
        Finally
            mySR.Close()
        End Try

        If misFotos.Count > 0 Then
            bMeMeto = True
            VScroll1.Value = 0
            ' For 3 photos this gives 20 + 280 * 3 = 860, and setting it raises picFotos_Resize
            ' while bMeMeto is True.
            picFotos.Height = dDif + (esaHeight + 65) * misFotos.Count
            For i = 0 To misFotos.Count - 1
                oPicF = New PictureBox
                laFoto = DirectCast(misFotos.Item(i), Image)
                oPicF.Image = laFoto.GetThumbnailImage(esaWidth, esaHeight, Nothing, laY)
                oPicF.Left = dDif
                oPicF.Top = misTop
                oPicF.Width = esaWidth
                oPicF.Height = esaHeight
                oPicF.Name = "picFoto_" & CStr(i)
                AddHandler oPicF.Click, AddressOf oPictureBox_Click
                oPicF.Visible = True
                picFotos.Controls.Add(oPicF)
                oPicF = Nothing

                strTitu = CStr(susTitus.Item(i))

                oLbl = New Label
                oLbl.Text = CStr(i + 1) & ".- " & strTitu
                oLbl.AutoSize = False
                oLbl.TextAlign = System.Drawing.ContentAlignment.TopLeft
                oLbl.Left = dDif
                ' The caption sits 5 pixels under its thumbnail, and the next photo starts 265
                ' pixels lower.
                oLbl.Top = misTop + esaHeight + 5
                oLbl.Width = esaWidth
                oLbl.Height = 40
                oLbl.Name = "lblFoto_" & CStr(i)
                oLbl.Visible = True
                picFotos.Controls.Add(oLbl)
                oLbl = Nothing

                misTop = misTop + (esaHeight + 50)
            Next i
            bMeMeto = False
        End If
        Cursor.Current = miCursor

    End Sub
    Private Sub frmFotos_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RaiseEvent Sacabo()
    End Sub
    Private Sub frmFotos_Load(sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = 40
        ' Puts the window at the right edge of the primary screen, 2 pixels from it.
        Me.Left = Screen.PrimaryScreen.Bounds.Width - Me.Width - 2
    End Sub
    Private Sub oPictureBox_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim soporte As PictureBox
        soporte = DirectCast(sender, PictureBox)
        Dim miIndex As Integer
        ' The index is read back from the name set when the thumbnail was built.
        miIndex = getIndex(soporte.Name)
        If fFotosAmpli Is Nothing OrElse fFotosAmpli.IsDisposed Then
            fFotosAmpli = frmFotoAmpliada.Instance()
            Me.AddOwnedForm(fFotosAmpli)
        End If
        Dim laImagen As Image
        laImagen = DirectCast(misFotos.Item(miIndex), Image)
        fFotosAmpli.EsaImagen = laImagen

        fFotosAmpli.Show()
    End Sub
    Private Sub frmFotos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Height is left out so that the layout height set in visualizaFotos is kept.
        picFotos.SetBounds(0, 0, Me.Width - VScroll1.Width - 6, 0, BoundsSpecified.X Or BoundsSpecified.Y Or BoundsSpecified.Width)
    End Sub
    Private Sub picFotos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles picFotos.Resize
        If bMeMeto = False Then Exit Sub
        Dim h1 As Integer
        Dim mh4 As Integer
        ' h1 is how far the panel overflows the form, plus 10. With a panel of 860 and a form of
        ' 600, h1 is 270.
        h1 = picFotos.Height - Me.Height + 10
        If h1 > 0 Then
            VScroll1.Maximum = h1
            VScroll1.Visible = True
            mh4 = fMax(1, h1 \ 10)
            VScroll1.LargeChange = mh4
            ' A scrollbar's value can reach only Maximum - LargeChange + 1, so adding mh4 - 1 lets
            ' it reach h1. With h1 = 270 and mh4 = 27, Maximum is 296.
            VScroll1.Maximum = h1 + mh4 - 1
            VScroll1.SmallChange = fMax(1, CInt(Math.Round(VScroll1.LargeChange / 10)))
        Else
            VScroll1.Visible = False
            VScroll1.Value = 0
        End If
    End Sub
    Private Sub VScroll1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScroll1.ValueChanged
        ' A negative Top slides the panel up by the scroll amount.
        picFotos.Top = -VScroll1.Value
    End Sub
End Class

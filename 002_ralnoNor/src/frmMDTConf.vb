''' <summary>
''' Dialog for choosing the elevation (MDT) file: it checks the chosen path with
''' brimeTec.funMDT.DaButiAux and, on success, stores the full name in sMDTInfo. Browsing checks a
''' file at once and records the result in bOK, while Accept re-checks only entries not yet marked
''' OK. The form can close only after one of the two buttons sets bCerrarForm, returning Cancel or
''' OK.
''' </summary>
Public Class frmMDTConf

    Dim txtBuscar(0) As TextBox
    Dim cmdBuscar(0) As Button
    Dim bOK(0) As Boolean
    Dim bCerrarForm As Boolean = False
    Dim bTodoOK As Boolean = False

    ''' <summary>
    ''' Returns True only if the check passes, because Exit Function leaves the result at its
    ''' default False; indexes other than 0 return True unchecked.
    ''' </summary>
    Private Function DaButi(ByVal Index As Integer) As Boolean
        Dim bRes As Boolean = False
        With Me
            Select Case Index
                Case 0
                    Dim ArcAux As New funGene.clsArchivo(.txtBuscar_0.Text.Trim, "", "", "")
                    If Not brimeTec.funMDT.DaButiAux(ArcAux, "El archivo MDT con los datos de elevaciones") Then
                        Exit Function
                    End If
                    sMDTInfo = ArcAux.NombreCompleto
            End Select
        End With
        bRes = True
        DaButi = bRes
    End Function


    Private Sub BAceptar_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click
        bCerrarForm = True
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BAceptar_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_1.Click

        Dim cursorAEP As Cursor
        cursorAEP = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        Dim i As Integer
        For i = 0 To txtBuscar.Length - 1
            ' OrElse skips the check for entries already confirmed by browsing, and the loop stops
            ' at the first failure, leaving the form open.
            bTodoOK = (((bOK(i) = True) OrElse (DaButi(i) = True)))
            If Not (bTodoOK) Then Exit For
        Next i

        Cursor.Current = cursorAEP

        If bTodoOK Then
            bCerrarForm = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub cmdBuscar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBuscar_0.Click
        Dim ArchivoBuscado As New funGene.clsArchivo
        Dim Index As Integer = -1

        Dim cmdb As Button = eventSender
        ' The slot index comes from the clicked button's name, so it lines up with txtBuscar and
        ' bOK.
        Index = funGene.funMisce.getIndex(cmdb.Name)
        Select Case Index
            Case 0, 1
                Dim strFiltro As String
                strFiltro = brimeTec.funCapas.strMDT
                ArchivoBuscado.Filtro = strFiltro
                ArchivoBuscado = funGene.funGene.buscaArchivo(True, _
                                "Selección de archivo MDT...", _
                                ArchivoBuscado.PathArchivo(), "", "bin", strFiltro, 0, False)(0)
                txtBuscar(Index).Text = ArchivoBuscado.NombreCompleto
                ' A rejected file clears the box and resets bOK, so Accept will check it again.
                If DaButi(Index) Then
                    bOK(Index) = True
                Else
                    bOK(Index) = False
                    txtBuscar(Index).Text = ""
                End If
        End Select
        Exit Sub

    End Sub

    Private Sub frmMDTConf_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Blocks the title-bar close and Alt+F4 unless a button has allowed closing.
        e.Cancel = Not bCerrarForm
    End Sub

    Private Sub frmMDTConf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            BAceptar_1_Click(sender, e)
        End If
    End Sub

    Private Sub frmMDTConf_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With Me
            ' Only Location is applied, so the zero size is ignored; a 1920-wide screen with a
            ' 400-wide form gives x = 760.
            .SetBounds((Screen.PrimaryScreen.Bounds.Width - .Width) \ 2, _
                       (Screen.PrimaryScreen.Bounds.Height - .Height) \ 2, _
                       0, 0, Windows.Forms.BoundsSpecified.Location)
        End With

        '
        '' MDT
        '
        txtBuscar(0) = Me.txtBuscar_0
        cmdBuscar(0) = Me.cmdBuscar_0

        ' With no earlier choice stored, the box is filled with the default sMDE25.
        txtBuscar(0).Text = IIf(sMDTInfo = "", sMDE25, sMDTInfo)

        ' Starts unconfirmed, so Accept checks the prefilled path.
        bOK(0) = False

    End Sub


End Class

''' <summary>
''' Shows the about dialog over the main form, and starts the manual file picked at startup as a new
''' process.
''' </summary>
Friend Module funPropis

    Public Sub muestraAcercaDe(ByVal bIni As Boolean)
        Dim fAcercaDe As frmAcercaDe
        fAcercaDe = New frmAcercaDe(bIni)
        ' Modal with fSlug as owner, so the main form stays blocked until the dialog closes.
        fAcercaDe.ShowDialog(fSlug)
        fAcercaDe = Nothing
    End Sub

    Public Sub muestraAyuda()
        Try
            Dim proceso As Process
            proceso = New Process
            proceso.StartInfo.FileName = oManual.NombreCompleto
            proceso.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            proceso.Start()
        Catch ex As Exception

        End Try
    End Sub

End Module

' Asks whether to save pending changes before closing and reports whether closing may go ahead.
Imports funGene.funDeclara

Partial Public Module funSlug
    Friend Function confirCerrar(ByRef esaClase As IConNombre_Guarda, ByRef bHayCambios As Boolean, ByVal sMensaje As String) As Boolean
        Dim bRetu As Boolean = True

        If bHayCambios = False Then Return True
        ' OkCancel (1) plus AbortRetryIgnore (2) adds up to 3, the YesNoCancel value, so the box
        ' offers Yes, No and Cancel; Abort, Retry and Ignore fall through to True.
        Select Case MsgBox(sMensaje, MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore, APLI_GENE_GUARDARPROYECTO)
            Case MsgBoxResult.Yes
                Return esaClase.guardar
            Case MsgBoxResult.No
                esaClase.HayCambios = False
                Return True
            Case MsgBoxResult.Cancel
                Return False
            Case MsgBoxResult.Abort
            Case MsgBoxResult.Retry
            Case MsgBoxResult.Ignore
        End Select
        Return bRetu
    End Function
End Module

Partial Public Module funDeclara
    Partial Public Structure vControlPlus
        ''' <summary>
        ''' True when esaCasilla is the CheckBox this entry holds.
        ''' </summary>
        Public Function esMio(ByVal esaCasilla As System.Windows.Forms.CheckBox) As Boolean
            Return oCheque Is esaCasilla
        End Function
    End Structure
End Module

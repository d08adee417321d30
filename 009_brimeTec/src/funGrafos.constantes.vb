Partial Public Module funGrafos

    ''' <summary>Tabs of clsGrafosSalida.misPestas (1 system balance, 2 node balance, 3 year, 4 month, 5 day).</summary>
    Public Enum enuPestas As Integer
        ResultadosMensuales = 4
        ResultadosDiarios = 5
        BalanceMensualNudos = 6
        BalanceDiarioNudos = 7
    End Enum

    ''' <summary>Kind of a results table, kept as text in TomoMiTempo.miTipo ("1" volumes).</summary>
    Public Enum ModoResultados As Integer
        VOLUMENES = 1
    End Enum

    ''' <summary>Table name of a node's extra series (like sTxt_1 .. sTxt_4).</summary>
    Public sTxt_7 As String

    ''' <summary>Value type of a time series (clsSerieDatosTempo.TipoValor): 2 = rate, read as maximum.</summary>
    Public Enum TipoValSerieTempo As Integer
        Maximo = 2
    End Enum

    ''' <summary>True when a running Excel can be reached.</summary>
    Public Function abiertoExcel() As Boolean
        Try
            Return GetObject(, "Excel.Application") IsNot Nothing
        Catch
            Return False
        End Try
    End Function

    ''' <summary>Time mark written to the debug output (a form's load timing).</summary>
    Public Sub chincheta(ByVal t As Date)
        Debug.WriteLine("chincheta " & t.ToString("HH:mm:ss.fff") & " (" & (Now - t).TotalMilliseconds & " ms)")
    End Sub

    ''' <summary>Puts the element itself as the only, selected entry of a combo.</summary>
    Public Sub agregadatos(ByVal sTexto As String, ByVal miCombo As ComboBox, ByVal eseGrafo As clsCapaGrafo, ByVal sTabla As String, ByVal eseEle As clsGrafoEle)
        miCombo.Items.Clear()
        miCombo.Items.Add(New funGene.funDeclara.vTipoDuplo(eseEle.Index, sTexto))
        miCombo.SelectedIndex = 0
    End Sub

End Module

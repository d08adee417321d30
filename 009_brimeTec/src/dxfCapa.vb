''' <summary>
''' Reads one layer entry as group-code/value line pairs: code 2 gives the name, 6 the line type and
''' 62 a color index passed through funDXF.autoCad2RGB, while other values are skipped.
''' </summary>
Friend Class dxfCapa

    Public nombre As String
    Public color As Integer
    Public tipoLinea As String

#Region "WRITE/READ"
    Public Sub crear()
        color = 255
        nombre = ""
        tipoLinea = ""
    End Sub
    Public Sub leer(ByRef sr As System.IO.StreamReader)
        Dim var As String = ""
        Dim tipo As Integer = 1
        Dim valor As Double
        ' Ends on a code 0 without reading its value line.
        tipo = CInt(sr.ReadLine())
        Do Until tipo = 0
            Select Case tipo
                Case 2
                    nombre = sr.ReadLine()
                Case 6
                    tipoLinea = sr.ReadLine()
                Case 62
                    valor = funGene.funExtensiones.ToNumber(sr.ReadLine)
                    Me.color = funDXF.autoCad2RGB(CType(valor, Short))
                Case Else
                    var = sr.ReadLine()
            End Select
            tipo = CInt(sr.ReadLine())
        Loop
    End Sub
#End Region

#Region "UPDATES"
#End Region

#Region "GDI"
#End Region

End Class

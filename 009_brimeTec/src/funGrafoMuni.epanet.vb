' Holds a flow-balancing routine and two value types for a network model. VACNUDO repeatedly walks
' the shared graph's plain junction nodes, indexed by their Orden, and passes each node's
' remaining ALMA value to VACNEN or VACNSA until every value is within tolerance. laCondicion
' stores a comparison or open/closed state, using the shared aCondi operator table, and tests
' values against a threshold. TomoMiTempo holds the time-window settings of ITratamientoTempo,
' checking the date format and clamping the interval.
Option Strict Off
Option Explicit On

Imports funGene.funMates


Partial Public Module funGrafoMuni

    Friend Sub VACNUDO(ByRef PASOARCO() As Double, ByRef ALMA() As Double)

        'CÁLCULO DEL NUEVO CAUDAL POR TUBO
        Dim iNodo As Integer
        ' The sweep repeats while any junction still carries an imbalance above Mino in either
        ' sign, so termination relies on VACNEN and VACNSA shrinking ALMA.
        Dim bBucle As Boolean = True
        Dim Mino As Single = 0.00001

        Dim miNodo As clsGrafoEleNodo
        Do While bBucle
            bBucle = False
            ' Only nodes of type Nodo take part; other node types keep their ALMA values
            ' untouched.
            For Each miNodo In _miGrafo.ListaNodos()
                If miNodo.TipoNodo = funGrafos.TipoNodos.Nodo Then

                    iNodo = miNodo.Orden

                    If Math.Abs(ALMA(iNodo)) > Mino Then
                        bBucle = True
                        If ALMA(iNodo) > Mino Then
                            VACNEN(iNodo, PASOARCO, ALMA)
                        ElseIf ALMA(iNodo) < -Mino Then
                            VACNSA(iNodo, PASOARCO, ALMA)
                        End If
                    Else
                        ' Residues within ±Mino are set to exactly zero, so later sweeps see them
                        ' as balanced.
                        ALMA(iNodo) = 0
                    End If
                End If

            Next
        Loop

    End Sub
    Public Structure laCondicion
        Public nId As Integer
        Public nPeri As Byte
        Public nTipo As Byte
        Public nDepo As Integer
        Public nCapa As Single

        Public nCondi As Byte
        ''' <summary>
        ''' The operator order matches the case numbers in evaluaCondicion, so nCondi indexes both.
        ''' </summary>
        Public Shared aCondi() As String = {">", ">=", "=", "<=", "<"}
        ''' <summary>
        ''' Returns a new value carrying all six instance fields.
        ''' </summary>
        Public Function clonaMe() As laCondicion
            Return New laCondicion With {.nId = nId, .nDepo = nDepo, .nPeri = nPeri, .nTipo = nTipo, .nCondi = nCondi, .nCapa = nCapa}
        End Function
        Public Function evaluaCondicion(ByVal nVal As Double) As Boolean
            Select Case nCondi

                Case 0 : Return nVal > nCapa
                Case 1 : Return nVal >= nCapa
                Case 2 : Return nVal = nCapa
                Case 3 : Return nVal <= nCapa
                ' Any code outside 0–3, including 4, is treated as "<".
                Case Else : Return nVal < nCapa
            End Select
        End Function
        Public Shared Function sCondi(ByVal nIndex As Integer) As String
            ' An index above the table's end falls back to 0, giving ">".
            If nIndex > aCondi.GetUpperBound(0) Then nIndex = 0
            Return aCondi(nIndex)
        End Function
        ''' <summary>
        ''' The text is trimmed before matching; unmatched text yields 0, the "&gt;" code.
        ''' </summary>
        Public Shared Function sCondi(ByVal sVal As String) As Integer
            For i As Integer = 0 To aCondi.GetUpperBound(0)
                If aCondi(i) = sVal.Trim Then Return i
            Next
            Return 0
        End Function
        Public Function SoyDeposito() As Boolean
            Return nTipo < 10
        End Function
        ''' <summary>
        ''' Deposit conditions print operator and threshold, e.g. nCondi 1 and nCapa 2.5 give "&gt;=
        ''' 2.5". Other conditions print "Abierta" for code 0 and "Cerrada" for any other code.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sRet As String = ""
            If Me.SoyDeposito Then
                sRet &= aCondi(nCondi) & " " & Me.nCapa.ToString
            Else
                sRet &= If(nCondi = 0, "Abierta", "Cerrada")
            End If
            Return sRet
        End Function
    End Structure

    Public Structure TomoMiTempo
        Implements funTrasero.funDeclara.ITratamientoTempo

        Private miFechaIni, miFechaFin As Date
        Private _formatoFecha As String
        Private miTratamiento As funTrasero.funDeclara.Tratamiento_Temporal
        Private miIntervalo As Integer
        Public misUnidades As String
        Public miTipo As String
        Public Property FechaFinal() As Date Implements funTrasero.funDeclara.ITratamientoTempo.FechaFinal
            Get
                Return miFechaFin
            End Get
            Set(ByVal value As Date)
                miFechaFin = value
            End Set
        End Property
        Public Property FechaInicio() As Date Implements funTrasero.funDeclara.ITratamientoTempo.FechaInicio
            Get
                Return miFechaIni
            End Get
            Set(ByVal value As Date)
                miFechaIni = value
            End Set
        End Property
        Public Property FormatoFecha() As String Implements funTrasero.funDeclara.ITratamientoTempo.FormatoFecha
            Get
                Return _formatoFecha
            End Get
            Set(ByVal value As String)

                ' A format is stored only if formatting the current time with it and converting
                ' the result back to Date succeeds. Otherwise the previous format is kept
                ' silently.
                Try
                    Dim aCad As Date = Format([Now], value)
                    _formatoFecha = value
                Catch ex As Exception

                End Try
            End Set
        End Property
        Public Property Intervalo() As Integer Implements funTrasero.funDeclara.ITratamientoTempo.Intervalo
            Get
                Return miIntervalo
            End Get
            Set(ByVal value As Integer)
                ' Clamped to 1–30, so 45 becomes 30 and 0 becomes 1.
                miIntervalo = fMax(1, fMin(value, 30))
            End Set
        End Property
        Public Property TratamientoTemporal() As funTrasero.funDeclara.Tratamiento_Temporal Implements funTrasero.funDeclara.ITratamientoTempo.TratamientoTemporal
            Get
                Return miTratamiento
            End Get
            Set(ByVal value As funTrasero.funDeclara.Tratamiento_Temporal)
                miTratamiento = value
            End Set
        End Property
        Public Function fechaUltimoDato() As Date Implements funTrasero.funDeclara.ITratamientoTempo.fechaUltimoDato
            Return funTrasero.funTrasero.fechaUltimoDato(Me)
        End Function
        Public Overrides Function ToString() As String
            Return miTipo
        End Function
        ''' <summary>
        ''' Copies the five interface values, and the format is taken without the setter's check.
        ''' misUnidades and miTipo keep their default values.
        ''' </summary>
        Public Sub New(ByVal miTempo As funTrasero.funDeclara.ITratamientoTempo)
            miFechaIni = miTempo.FechaInicio
            miFechaFin = miTempo.FechaFinal
            _formatoFecha = miTempo.FormatoFecha
            miTratamiento = miTempo.TratamientoTemporal
            miIntervalo = miTempo.Intervalo
        End Sub
    End Structure
End Module

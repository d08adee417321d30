' Holds one fill pattern: identity, description, background settings and a list of parts, and
' converts between the list of parts and a text encoding. Setting CadenaTrama splits a string into
' parts with cortaCadenaTrama and works out the pattern type and version from the part count and
' the leading letter. Reading it rebuilds the string through devuelveCadenaTrama, which joins one
' 12-character block per part from devuelveCadenaParteTrama. Both constructors run iniciaClase
' first, so the part list exists before any parsing or copying. clonaClase and copiaClase give a
' second object with its own list holding the same parts.
Option Strict On
Option Explicit On

Imports funGene.funMates

Public Class clsTrama

    Implements funGene.funDeclara.IConNombre

    ''' <summary>
    ''' Twelve zeros, the same width as one encoded part; devuelveCadenaParteTrama returns it for
    ''' any index past the last part.
    ''' </summary>
    Public Const TRAMA_NULA As String = "000000000000"

    Private nIDE As Int32
    Private sNombre As String
    Private sDescri As String
    Private miTipo As funDeclara.tipo_trama
    Private miColorDeFondo As Color
    Private bTransparente As Boolean

    Private misPartes As List(Of funDeclara.vTrama)
    ''' <summary>
    ''' Stays 0 until a string starting with "a" or "b" is parsed; devuelveCadenaTrama only encodes
    ''' when it is 1.
    ''' </summary>
    Private nVersion As Int32


    Public Property IDE() As Int32 Implements funGene.funDeclara.IConNombre.IDE
        Get
            Return nIDE
        End Get
        Set(ByVal value As Int32)
            nIDE = value
        End Set
    End Property

    Public Property CadenaTrama() As String
        Get
            Return Me.devuelveCadenaTrama

        End Get
        Set(ByVal value As String)
            Dim sTrama As String
            Dim tipoTrama As Char

            ' A trimmed length of 12 or less is ignored, so parts, type and version keep their
            ' earlier values; a single 12-character block with no leading letter therefore never
            ' gets past this test.
            If value.Trim.Length > 12 Then
                sTrama = value

                ' Lowercased, so "A" and "a" select the same type.
                tipoTrama = CChar(sTrama.Substring(0, 1).ToLower)
                Me.misPartes = cortaCadenaTrama(sTrama)

                ' averigua tipo
                If misPartes.Count = 0 Then
                    miTipo = funDeclara.tipo_trama.Ninguna
                Else
                    If misPartes.Count = 1 Then
                        miTipo = funDeclara.tipo_trama.Normal
                    Else
                        If tipoTrama = "a" Then
                            miTipo = funDeclara.tipo_trama.Superpuesta
                        ElseIf tipoTrama = "b" Then
                            miTipo = funDeclara.tipo_trama.Alternante
                        End If
                    End If
                End If

                ' This is the only place nVersion is set; any other leading letter leaves it
                ' unchanged.
                If tipoTrama = "a" Or tipoTrama = "b" Then
                    nVersion = 1
                End If
            End If
        End Set
    End Property

    Public Property ColorFondoTrama() As Color
        Get
            Return miColorDeFondo
        End Get
        Set(ByVal value As Color)
            miColorDeFondo = value
        End Set
    End Property

    Public Property Descripcion() As String
        Get
            Return sDescri
        End Get
        Set(ByVal value As String)
            sDescri = value
        End Set
    End Property

    Public Property Nombre() As String Implements funGene.funDeclara.IConNombre.Nombre
        Get
            Return sNombre
        End Get
        Set(ByVal value As String)
            sNombre = value
        End Set
    End Property

    Friend Property PartesDeLaTrama() As List(Of funDeclara.vTrama)
        Get
            Return Me.misPartes
        End Get
        Set(ByVal value As List(Of funDeclara.vTrama))
            Me.misPartes = value
        End Set
    End Property

    Public Property TipoTrama() As funDeclara.tipo_trama
        Get
            Return Me.miTipo
        End Get
        Set(ByVal value As funDeclara.tipo_trama)
            miTipo = value
        End Set
    End Property

    Public Property FondoTransparente() As Boolean
        Get
            Return bTransparente
        End Get
        Set(ByVal value As Boolean)
            bTransparente = value
        End Set
    End Property

    Public ReadOnly Property Version() As Int32
        Get
            Return nVersion
        End Get
    End Property

    Public Sub New()
        bTransparente = True
        iniciaClase()
    End Sub

    Public Sub New(ByVal nIde As Int32, ByVal sTrama As String)
        ' MyClass.New runs first so the defaults and the part list are in place before the
        ' CadenaTrama setter runs.
        MyClass.New()

        Me.IDE = nIde
        Me.CadenaTrama = sTrama
    End Sub

    Public Function clonaClase() As clsTrama
        Dim oClase As New clsTrama

        oClase.copiaClase(Me)

        clonaClase = oClase
    End Function

    Public Sub copiaClase(ByVal oClaseOri As clsTrama)
        nIDE = oClaseOri.nIDE
        sNombre = oClaseOri.sNombre
        sDescri = oClaseOri.sDescri
        miTipo = oClaseOri.miTipo
        miColorDeFondo = oClaseOri.miColorDeFondo
        bTransparente = oClaseOri.bTransparente
        nVersion = oClaseOri.nVersion
        Dim v As funDeclara.vTrama

        ' The list is cleared and refilled rather than shared with the source, so adding or
        ' removing parts on a clone leaves the original's list alone; misPartes must already
        ' exist, which iniciaClase ensures.
        misPartes.Clear()
        For Each v In oClaseOri.misPartes
            misPartes.Add(v)
        Next
    End Sub

    Private Sub iniciaClase()
        Me.nIDE = 0
        Me.sNombre = ""
        Me.sDescri = ""
        Me.miTipo = funDeclara.tipo_trama.Ninguna
        Me.miColorDeFondo = Color.White
        Me.bTransparente = True
        Me.nVersion = 0

        misPartes = New List(Of funDeclara.vTrama)
    End Sub


    Public Function devuelveCadenaTrama() As String
        Dim n As Int32
        Dim sRespu As String = ""

        ' Example: an Alternante pattern with two parts gives "b" plus 24 characters, which is 25,
        ' and PadRight adds 12 zeros to reach 37. That is 1 + 3 × 12, room for three parts.
        ' PadRight never shortens, so four parts give 49 characters.
        If nVersion = 1 Then
            If Me.TipoTrama = funDeclara.tipo_trama.Alternante Then sRespu = "b" Else sRespu = "a"
            For n = 0 To misPartes.Count - 1
                sRespu &= Me.devuelveCadenaParteTrama(n)
            Next
            sRespu = sRespu.PadRight(37, "0"c)
        End If
        devuelveCadenaTrama = sRespu
    End Function

    Public Function devuelveCadenaParteTrama(ByVal nIndex As Int32) As String
        Dim sRespu As String = ""
        Dim nAux As Int32

        If nIndex < misPartes.Count Then
            With misPartes.Item(nIndex)

                ' Each block is the number (3), the colour code (2), the size (3), one hex digit
                ' and the offset or angle (3), giving 12 characters when each value fits its
                ' width.
                sRespu &= .numTrama.ToString.PadLeft(3, "0"c)
                sRespu &= funGDI.funGDI.colorToQGColor(.colorTrama).ToString.PadLeft(2, "0"c)
                ' Size is scaled by 15 and rounded by CInt: 2 gives "030", and 0.5 gives 7.5,
                ' which rounds to even, so "008".
                nAux = fMin(990, CInt(.tamTrama * 15))
                sRespu &= nAux.ToString.PadLeft(3, "0"c)
                nAux = fMin(15, .cadTrama)
                ' Hex writes a value from 0 to 15 as one digit, for example 12 as "C".
                sRespu &= Hex(nAux)
                ' From number 800 upward, the last three digits hold angulo, passed through fMin
                ' with 360, instead of the offset scaled by 15.
                If .numTrama < 800 Then
                    nAux = fMin(990, CInt(.desplazamiento * 15))
                    sRespu &= nAux.ToString.PadLeft(3, "0"c)
                Else
                    ' NO. El desplazamiento va en grados
                    nAux = fMin(360, .angulo)
                    sRespu &= nAux.ToString.PadLeft(3, "0"c)
                End If


            End With
        Else
            sRespu = TRAMA_NULA
        End If

        devuelveCadenaParteTrama = sRespu
    End Function


    ''' <summary>
    ''' Returns only the description, so lists and other displays of the object show that text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sRes As String

        sRes = sDescri
        ToString = sRes
    End Function

End Class

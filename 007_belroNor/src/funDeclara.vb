' Keeps library-wide shared state: display strings for file dialog filters, menu items and
' warnings, plus the record structures for pipe sections and singular elements and the tariff text
' arrays. Setting IdiomaDeLaLibreria runs cambiaIdioma, which overwrites every translatable public
' string with its English or Spanish text. It then passes the same language on to
' funTrasero.funDeclara, so both modules stay in step. The field initializers hold the Spanish
' texts because "es-ES" is the starting language, and setting that same value never rewrites
' anything.
Imports funTrasero
Imports funGene
Imports funHidro

Public Module funDeclara

    Public Const VERSION_ACTUAL As String = "4.0.0"

#Region "nombres traducibles"

    '------------------------------------------------------------------------------------------
    Public Property IdiomaDeLaLibreria() As String
        Get
            Return sIdioma
        End Get
        Set(ByVal value As String)

            ' Setting the language already in use returns at once, so the strings are not
            ' rewritten and the language is not sent on again. Because sIdioma starts as "es-ES",
            ' the Spanish field initializers must already match meLoPongaEnEspañol.
            If sIdioma = value Then
                Return
            Else
                sIdioma = value
                cambiaIdioma()
            End If

        End Set
    End Property
    '------------------------------------------------------------------------------------------
    Private sIdioma As String = "es-ES"
    '------------------------------------------------------------------------------------------
    Private Sub cambiaIdioma()

        ' b records whether this call should pass the language on to funTrasero. Only the fallback
        ' branch clears it.
        Dim b As Boolean = True

        Select Case sIdioma
            Case "en-US" : meLoPongaEnIngles()
            Case "es-ES" : meLoPongaEnEspañol()
            ' Any language other than "en-US" or "es-ES" becomes "es-ES". For example, "fr-FR" is
            ' stored first and then replaced. The recursive call loads the Spanish texts and
            ' passes "es-ES" on to funTrasero. Clearing b then stops this outer call from passing
            ' it on a second time.
            Case Else
                sIdioma = "es-ES"
                cambiaIdioma()
                b = False
        End Select

        If b Then funTrasero.funDeclara.IdiomaDeLaLibreria = sIdioma

    End Sub
    '------------------------------------------------------------------------------------------
    Private Sub meLoPongaEnIngles()
        ' Filters use the dialog format of description|patterns pairs. The first pair lets both
        ' optimization extensions show together, and "All Files" is the second choice.
        APLI_IXSAVEL_FILTRO = "Optimization Files (*.opt_xml,*.opt)|*.opt_xml;*.opt|All Files (*.*)|*.*"
        APLI_IXSAVEL_DESCRI = "Optimization Files"

        ' The English and Spanish tariff filters both list *.act before *.act_xml. The field
        ' initializer below lists them the other way round.
        APLI_IXSAVEL_FILTROTARIFA = "Ixsavel rates (*.act,*.act_xml)|*.act;*.act_xml"
        APLI_IXSAVEL_TARIFA = "Ixsavel rates"

        APLI_IXSAVEL_ITEM_ALTURA = "Height"
        APLI_IXSAVEL_ITEM_OPTIMIZA = "Optimization"
        APLI_IXSAVEL_ITEM_NUEVAOPTI = "New optimization"
        APLI_IXSAVEL_ITEM_RENDIMIENTO = "Efficiency"
        APLI_IXSAVEL_ITEM_TARIFA = "Rate"

        APLI_IXSAVEL_AVISO1_1 = "The file"
        APLI_IXSAVEL_AVISO1_2 = "is already open"

        APLI_IXSAVEL_AVISO2 = "The optimization"
        APLI_IXSAVEL_AVISO3 = "Pipe table not found or is not correct"
        APLI_IXSAVEL_AVISO4 = "The maximum flow rate can not be less than the minimum"
        APLI_IXSAVEL_AVISO5 = "The contracted power fixed exceeds electricity tariffs selected"
        APLI_IXSAVEL_AVISO6 = "Calculation error, modify the input variables."
        APLI_IXSAVEL_AVISO7 = "The date is already in the list"
        APLI_IXSAVEL_AVISO8 = "Selected dates will be deleted"
    End Sub
    '------------------------------------------------------------------------------------------
    Private Sub meLoPongaEnEspañol()
        APLI_IXSAVEL_FILTRO = "Ficheros de optimización (*.opt_xml,*.opt)|*.opt_xml;*.opt|Todos (*.*)|*.*"
        APLI_IXSAVEL_DESCRI = "Ficheros de optimización"

        APLI_IXSAVEL_FILTROTARIFA = "Tarifas Ixsavel (*.act,*.act_xml)|*.act;*.act_xml"
        APLI_IXSAVEL_TARIFA = "Tarifas Ixsavel"

        APLI_IXSAVEL_ITEM_ALTURA = "Altura"
        APLI_IXSAVEL_ITEM_OPTIMIZA = "Optimización"
        APLI_IXSAVEL_ITEM_NUEVAOPTI = "Nueva optimización"
        APLI_IXSAVEL_ITEM_RENDIMIENTO = "Rendimiento"
        APLI_IXSAVEL_ITEM_TARIFA = "Tarifa"

        APLI_IXSAVEL_AVISO1_1 = "El archivo"
        APLI_IXSAVEL_AVISO1_2 = "ya está abierto"

        APLI_IXSAVEL_AVISO2 = "La optimización"
        APLI_IXSAVEL_AVISO3 = "La tabla de materiales no se encuentra o no es correcta"
        APLI_IXSAVEL_AVISO4 = "El caudal máximo no puede ser inferior al mínimo"
        APLI_IXSAVEL_AVISO5 = "La potencia contratada fijada es superior a las tarifas seleccionadas"
        APLI_IXSAVEL_AVISO6 = "Error en el cálculo, modificar variables de entrada."
        APLI_IXSAVEL_AVISO7 = "La fecha ya pertenece a la lista"
        APLI_IXSAVEL_AVISO8 = "Se van a borrar las fechas seleccionadas"
    End Sub

    '------------------------------------------------------------------------------------------
    Public APLI_IXSAVEL_FILTRO As String = "Ficheros de optimización (*.opt_xml,*.opt)|*.opt_xml;*.opt|Todos (*.*)|*.*"
    Public APLI_IXSAVEL_DESCRI As String = "Ficheros de optimización"
    ''' <summary>
    ''' The extension strings are not touched by either language routine, so they stay the same in
    ''' every language.
    ''' </summary>
    Public APLI_IXSAVEL_EXT As String = "opt_xml"
    '------------------------------------------------------------------------------------------
    Public APLI_IXSAVEL_FILTROTARIFA As String = "Tarifas Ixsavel (*.act_xml,*.act)|*.act_xml;*.act"
    Public APLI_IXSAVEL_TARIFA As String = "Tarifas Ixsavel"
    Public APLI_IXSAVEL_TARI_EXT As String = "act_xml"
    '------------------------------------------------------------------------------------------
    Public APLI_IXSAVEL_ITEM_ALTURA As String = "Altura"
    Public APLI_IXSAVEL_ITEM_OPTIMIZA As String = "Optimización"
    Public APLI_IXSAVEL_ITEM_NUEVAOPTI As String = "Nueva optimización"
    Public APLI_IXSAVEL_ITEM_RENDIMIENTO As String = "Rendimiento"
    Public APLI_IXSAVEL_ITEM_TARIFA As String = "Tarifa"
    '------------------------------------------------------------------------------------------
    Public APLI_IXSAVEL_AVISO1_1 As String = "El archivo"
    Public APLI_IXSAVEL_AVISO1_2 As String = "ya está abierto"
    '------------------------------------------------------------------------------------------
    Public APLI_IXSAVEL_AVISO2 As String = "La optimización"
    Public APLI_IXSAVEL_AVISO3 As String = "La tabla de materiales no se encuentra o no es correcta"
    Public APLI_IXSAVEL_AVISO4 As String = "El caudal máximo no puede ser inferior al mínimo"
    Public APLI_IXSAVEL_AVISO5 As String = "La potencia contratada fijada es superior a las tarifas seleccionadas"
    Public APLI_IXSAVEL_AVISO6 As String = "Error en el cálculo, modificar variables de entrada."
    Public APLI_IXSAVEL_AVISO7 As String = "La fecha ya pertenece a la lista"
    Public APLI_IXSAVEL_AVISO8 As String = "Se van a borrar las fechas seleccionadas"
#End Region

    ''' <summary>
    ''' IConNombre sees a pipe section through IDE and Nombre. IDE maps to nIde and Nombre maps to
    ''' sTipo, so setting Nombre changes sTipo.
    ''' </summary>
    Public Structure CaracterTramo
        Implements IConNombre

        Public nIde As Integer
        Public nLong As Single
        Public nLongE As Single
        Public nCota As Single
        Public nDiam As Single
        Public nEspe As Single
        Public sTipo As String
        Public sPres As String

        Public Property IDE() As Integer Implements IConNombre.IDE
            Get
                Return nIde
            End Get
            Set(ByVal value As Integer)
                nIde = value
            End Set
        End Property

        Public Property Nombre() As String Implements IConNombre.Nombre
            Get
                Return sTipo
            End Get
            Set(ByVal value As String)
                sTipo = value
            End Set
        End Property

    End Structure

    ''' <summary>
    ''' VB array bounds are inclusive. aTextoBaja has 18 slots (0 to 17), aTextoAlta has 15 and
    ''' aTextoAuxi has 6.
    ''' </summary>
    Public aTextoBaja(17) As String
    Public aTextoAlta(14) As String
    Public aTextoAuxi(5) As String

    ''' <summary>
    ''' Through IConNombre, Nombre maps to sCodi rather than sDescri.
    ''' </summary>
    Public Structure EleSingular
        Implements IConNombre

        Public nIde As Integer
        Public nPos As Single
        Public nOrden As Integer
        Public L_D As Single
        Public sCodi As String
        Public sDescri As String
        Public aVar() As Single

        Public Property IDE() As Integer Implements IConNombre.IDE
            Get
                Return nIde
            End Get
            Set(ByVal value As Integer)
                nIde = value
            End Set
        End Property

        Public Property Nombre() As String Implements IConNombre.Nombre
            Get
                Return sCodi
            End Get
            Set(ByVal value As String)
                sCodi = value
            End Set
        End Property

        ''' <summary>
        ''' ReDim gives aVar a fresh six-slot array (indices 0 to 5), one slot per factor listed.
        ''' Every value is zero, and any values held before are dropped.
        ''' </summary>
        Public Sub IniciaVariables()
            ' 0 -> Factor K unidad
            ' 1 -> Factor K ensanche

            ' 2 -> Factor K unidad PRESOSTATO

            ' 3 -> Factor longitud equivalente unidad
            ' 4 -> Factor longitud equivalente ensanche

            ' 5 -> Factor de conicidad ensanche
            ReDim aVar(5)
        End Sub

        ''' <summary>
        ''' Only this constructor allocates aVar. A structure made with the default parameterless
        ''' form has aVar as Nothing until IniciaVariables is called.
        ''' </summary>
        Public Sub New(ByVal ID As Integer)
            nIde = ID
            Me.IniciaVariables()
        End Sub
    End Structure

    ''' <summary>
    ''' This is the number of pesetas per euro. Dividing a peseta amount by it gives euros, so 1000
    ''' pesetas / 166.386 ≈ 6.01 euros.
    ''' </summary>
    Public Const PTS2EURO As Double = 166.386
    ''' <summary>
    ''' Each investment field is held as text, so callers must parse the capital, interest, years
    ''' and annuity values before doing any arithmetic.
    ''' </summary>
    Public Structure LaInversion
        Public concepto As String
        Public capital As String
        Public interes As String
        Public agnus As String
        Public anualidad As String
    End Structure

    ''' <summary>
    ''' oColorSelSi is a fixed RGB color. oColorSelNo follows the system window background, so it
    ''' changes with the user's display theme.
    ''' </summary>
    Friend oColorSelSi As System.Drawing.Color = System.Drawing.Color.FromArgb(221, 236, 254)
    Friend oColorSelNo As System.Drawing.Color = System.Drawing.SystemColors.Window

    Public Structure CadenasTres
        Public s1 As String
        Public s2 As String
        Public s3 As String
    End Structure

    ''' <summary>
    ''' These arrays are declared without a size, so they are Nothing until something assigns them.
    ''' Readers must not index them before that.
    ''' </summary>
    Public TarAccesoBaja() As String
    Public TarAccesoAlta() As String
    Public TarAccesoReactiva() As String

    Public TarContratoBaja() As String
    Public TarContratoAlta() As String
    Public TarContratoReactiva() As String

    Public TarTotalBaja() As String
    Public TarTotalAlta() As String
    Public TarTotalReactiva() As String


End Module

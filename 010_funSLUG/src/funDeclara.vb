''' <summary>
''' Holds the slug-test library's display text, its test-type and interpretation-method enums, and a
''' comparer that orders tests by depth interval. The public string fields start in Spanish and are
''' overwritten in place when IdiomaDeLaLibreria changes, so callers should read them after setting
''' the language rather than keep copies. EnumToString turns an enum into its display name by
''' indexing private arrays that the same language switch rewrites. A language change also passes
''' the chosen culture on to funPibe.funDeclara, and comparaEnsayos sorts clsEnsayoSlug objects by
''' interval start, then end.
''' </summary>
Public Module funDeclara

''' <summary>
''' Values run 0 to 6 in declaration order, and EnumToString maps each one to the slot with the same
''' index in aTipo_MetoInterpreta.
''' </summary>
Public Enum metodo_interpreta
    None
    Hvorslev
    Bouwer
    Cooper
    Lefranc
    GilgGavard
    AltaConduc
End Enum
''' <summary>
''' Values 0 to 2 map to the slots with the same index in aTipo_MetoEnsayo.
''' </summary>
Public Enum tipo_ensayo
    None
    NivelVar
    NivelCte
End Enum
''' <summary>
''' Grupo de límites de controlValorCampo (nFormu) para cada parámetro leído del proyecto:
''' transmisividad y almacenamiento toman los mismos que los campos 0 y 1 del gráfico (700, 701).
''' </summary>
Public Enum rango_Slug
    ''' <summary>
    ''' TT and SS share the value 5, so comparing a rango_Slug value cannot tell the two members
    ''' apart; they are two names for one limit group.
    ''' </summary>
    TT = 5
    SS = 5
End Enum

''' <summary>
''' The initial values equal those set by meLoPongaEnEspañol, so the default "es-ES" culture works
''' without calling cambiaIdioma at startup.
''' </summary>
Public EXTENSION_PROYECTO As String = "pst"
Public APLI_SLUG_PROYECTO As String = "Proyecto Slug Test"
Public APLI_SLUG_NUEVOPROYECTO As String = "Nuevo proyecto Slug Test"
''' <summary>
''' This uses the "description|pattern" filter format of the file dialogs, so translations must keep
''' the pipe and the pattern.
''' </summary>
Public APLI_SLUG_FILTROPROYECTO As String = "Proyectos Slug Test (*.pst)|*.pst"
Public APLI_SLUG_NUEVOENSAYO As String = "Nuevo ensayo SLUG"
Public APLI_SLUG_ABRIRENSAYO As String = "Abrir ensayo SLUG"
Public APLI_SLUG_GUARDARENSAYO As String = "Guardar ensayo SLUG"
Public APLI_SLUG_NOMBRE_ENSAYO As String = "EnsayoSlug"
Public APLI_SLUG_ITEM_ENSAYO As String = "ensayo"
Public APLI_SLUG_ITEM_INTERPRETA As String = "interpretación"
Public APLI_SLUG_ITEM_FACTORFORMA As String = "factor de forma"
Public APLI_SLUG_ITEM_PERME As String = "permeabilidad"
Public APLI_SLUG_ITEM_ELIPSOIDE As String = "elipsoide"
Public APLI_SLUG_ITEM_SEMIELIPSOIDE As String = "semielipsoide"
Public APLI_SLUG_ITEM_ESFERA As String = "esfera"
Public APLI_SLUG_ROTU_ACERCA As String = "Acerca de SlugIn"
Public APLI_SLUG_ROTU_VISTA As String = "Vista con los pozos ensayados"
Public APLI_SLUG_AVISO001 As String = "Error de estimación"
Public APLI_SLUG_AVISO002 As String = "factor de forma"
Public APLI_SLUG_AVISO003 As String = "pendiente ajustada"
Public APLI_SLUG_AVISO004 As String = "punto de corte H/H0"
Public APLI_SLUG_AVISO005 As String = "conductividad hidráulica"
Public APLI_SLUG_AVISO006 As String = "transmisividad hidráulica"
Public APLI_SLUG_AVISO007 As String = "ascenso inicial"
Public APLI_SLUG_AVISO008 As String = "resultados óptimos"
Public APLI_SLUG_AVISO009 As String = "longitud efectiva de la columna de agua"
Public APLI_SLUG_AVISO080 As String = "La capa con la situación de los pozos ha cambiado"
Public APLI_SLUG_AVISO101 As String = "El caudal no puede ser 0 en los ensayos de carga constante"
Public APLI_SLUG_AVISO102 As String = "Para el cálculo por este método Li y Rw no pueden valer 0"
Public APLI_SLUG_AVISO201 As String = "Fiab. BAJA"
Public APLI_SLUG_AVISO202 As String = "Fiab. MEDIA"
Public APLI_SLUG_AVISO203 As String = "Fiab. ALTA"

''' <summary>
''' Both arrays have a fixed length, 3 and 7, and their slots are overwritten on a language change,
''' so their order must keep matching the index each EnumToString case returns.
''' </summary>
Private aTipo_MetoEnsayo() As String = {"Ninguno", "Carga variable", "Carga constante"}
Private aTipo_MetoInterpreta() As String = {"Ninguno", "Hvorslev", "Bouwer-Rice", "Cooper-Bredehoeft-Papadopulus", "Lefranc", "Gilg-Gavard", "Alta Conductividad"}

''' <summary>
''' An integer cast to tipo_ensayo outside 0 to 2 falls to Case Else and gets the "none" text.
''' </summary>
Public Function EnumToString(ByVal eseItem As tipo_ensayo) As String
    Select Case eseItem
        Case tipo_ensayo.None
            Return aTipo_MetoEnsayo(0)
        Case tipo_ensayo.NivelVar
            Return aTipo_MetoEnsayo(1)
        Case tipo_ensayo.NivelCte
            Return aTipo_MetoEnsayo(2)
        Case Else
            Return aTipo_MetoEnsayo(0)
    End Select
End Function

''' <summary>
''' Any value outside the declared members returns slot 0, the "none" text in the current language.
''' </summary>
Public Function EnumToString(ByVal eseItem As metodo_interpreta) As String
    Select Case eseItem
        Case metodo_interpreta.None
            Return aTipo_MetoInterpreta(0)
        Case metodo_interpreta.Hvorslev
            Return aTipo_MetoInterpreta(1)
        Case metodo_interpreta.Bouwer
            Return aTipo_MetoInterpreta(2)
        Case metodo_interpreta.Cooper
            Return aTipo_MetoInterpreta(3)
        Case metodo_interpreta.Lefranc
            Return aTipo_MetoInterpreta(4)
        Case metodo_interpreta.GilgGavard
            Return aTipo_MetoInterpreta(5)
        Case metodo_interpreta.AltaConduc
            Return aTipo_MetoInterpreta(6)
        Case Else
            Return aTipo_MetoInterpreta(0)
    End Select
End Function

''' <summary>
''' Starts as "es-ES" to match the Spanish initial values of the fields above.
''' </summary>
Private sIdioma As String = "es-ES"

'--------------------------------------------------------------------------------
'   Según el idioma elegido se actualizan las constantes con los resto
'   de idiomas
'--------------------------------------------------------------------------------
Public Property IdiomaDeLaLibreria() As String
    Set(ByVal value As String)
        ' Only a real change triggers a rewrite, so setting the current culture again does
        ' nothing, including nothing passed on to funPibe.
        If sIdioma <> value Then
            sIdioma = value
            cambiaIdioma()
        End If
    End Set
    Get
        Return sIdioma
    End Get
End Property
'**************************************************************************
'   Cambia el idioma de la librería y por tanto de la mayoria de los
'   elementos del programa
'**************************************************************************
Private Sub cambiaIdioma()
    ' lCorrecto stops the outer call from repeating the funPibe update after the fallback branch
    ' has already made it in the recursive call.
    Dim lCorrecto As Boolean = True
    Select Case sIdioma
        Case "en-US"
            meLoPongaEnIngles()
        Case "es-ES"
            meLoPongaEnEspañol()
        Case Else
            'ante la necesidad de poner un idioma por defecto (y que debe coincidir
            'con el puesto en el contructor de la clase principal),
            'este será el único idioma permitido
            'cualquier otro que se quiera añadir - aquellos para los
            'que se disponga del texto traducido- tiene que añadirse antes
            'en la consulta para comprobar que está soportado
            sIdioma = "es-ES"
            ' The recursive call takes the "es-ES" branch, loads Spanish and sets funPibe itself.
            ' Example: setting "fr-FR" leaves sIdioma at "es-ES", with the Spanish strings loaded,
            ' and the getter returns "es-ES" instead of "fr-FR".
            cambiaIdioma()
            lCorrecto = False
    End Select
    ' Keeps the language of funPibe.funDeclara in step with this module, but only for a supported
    ' culture.
    If lCorrecto Then funPibe.funDeclara.IdiomaDeLaLibreria = sIdioma
End Sub

''' <summary>
''' Assigns every public text field and every array slot, so a new text field must be added here and
''' in meLoPongaEnEspañol, or it keeps the previous language's text.
''' </summary>
Private Sub meLoPongaEnIngles()
    APLI_SLUG_PROYECTO = "Slug Test project"
    APLI_SLUG_NUEVOPROYECTO = "New Slug Test project"
    APLI_SLUG_FILTROPROYECTO = "Slug Test projects (*.pst)|*.pst"
    APLI_SLUG_NUEVOENSAYO = "New SLUG test"
    APLI_SLUG_ABRIRENSAYO = "Open SLUG test"
    APLI_SLUG_GUARDARENSAYO = "Save SLUG test"
    APLI_SLUG_NOMBRE_ENSAYO = "SlugTest"
    APLI_SLUG_ITEM_ENSAYO = "test"
    APLI_SLUG_ITEM_INTERPRETA = "interpretation"
    APLI_SLUG_ITEM_FACTORFORMA = "shape factor"
    APLI_SLUG_ITEM_PERME = "permeability"
    APLI_SLUG_ITEM_ELIPSOIDE = "ellipsoid"
    APLI_SLUG_ITEM_SEMIELIPSOIDE = "semi-ellipsoid"
    APLI_SLUG_ITEM_ESFERA = "sphere"
    APLI_SLUG_ROTU_ACERCA = "About SlugIn"
    APLI_SLUG_ROTU_VISTA = "View with the wells tested"
    APLI_SLUG_AVISO001 = "Estimated error"
    APLI_SLUG_AVISO002 = "form factor"
    APLI_SLUG_AVISO003 = "slope adjusted"
    APLI_SLUG_AVISO004 = "Breakpoint H/H0"
    APLI_SLUG_AVISO005 = "hidraulic conductivity"
    APLI_SLUG_AVISO006 = "hydraulic transmissivity"
    APLI_SLUG_AVISO007 = "initial raise"
    APLI_SLUG_AVISO008 = "optimum results"
    APLI_SLUG_AVISO009 = "effective length of the water column"
    APLI_SLUG_AVISO080 = "The layer with the situation of wells has changed"
    APLI_SLUG_AVISO101 = "The flow can not be 0 in constant level tests"
    APLI_SLUG_AVISO102 = "Li and Rw can not be 0 for the calculation by this method"
    APLI_SLUG_AVISO201 = "Relia. LOW"
    APLI_SLUG_AVISO202 = "Relia. MEDIUM"
    APLI_SLUG_AVISO203 = "Relia. HIGH"

    ' Slots are replaced by index; index 0 must remain the "none" text that EnumToString returns
    ' for unknown values.
    aTipo_MetoEnsayo(0) = "None"
    aTipo_MetoEnsayo(1) = "Variable level"
    aTipo_MetoEnsayo(2) = "Constant level"

    aTipo_MetoInterpreta(0) = "None"
    aTipo_MetoInterpreta(1) = "Hvorslev"
    aTipo_MetoInterpreta(2) = "Bouwer-Rice"
    aTipo_MetoInterpreta(3) = "Cooper-Bredehoeft-Papadopulus"
    aTipo_MetoInterpreta(4) = "Lefranc"
    aTipo_MetoInterpreta(5) = "Gilg-Gavard"
    aTipo_MetoInterpreta(6) = "High Conductivity"
End Sub
''' <summary>
''' Repeats the field initializers exactly, so switching from English back to Spanish restores the
''' startup texts.
''' </summary>
Private Sub meLoPongaEnEspañol()
    APLI_SLUG_PROYECTO = "Proyecto Slug Test"
    APLI_SLUG_NUEVOPROYECTO = "Nuevo proyecto Slug Test"
    APLI_SLUG_FILTROPROYECTO = "Proyectos Slug Test (*.pst)|*.pst"
    APLI_SLUG_NUEVOENSAYO = "Nuevo ensayo SLUG"
    APLI_SLUG_ABRIRENSAYO = "Abrir ensayo SLUG"
    APLI_SLUG_GUARDARENSAYO = "Guardar ensayo SLUG"
    APLI_SLUG_NOMBRE_ENSAYO = "EnsayoSlug"
    APLI_SLUG_ITEM_ENSAYO = "ensayo"
    APLI_SLUG_ITEM_INTERPRETA = "interpretación"
    APLI_SLUG_ITEM_FACTORFORMA = "factor de forma"
    APLI_SLUG_ITEM_PERME = "permeabilidad"
    APLI_SLUG_ITEM_ELIPSOIDE = "elipsoide"
    APLI_SLUG_ITEM_SEMIELIPSOIDE = "semielipsoide"
    APLI_SLUG_ITEM_ESFERA = "esfera"
    APLI_SLUG_ROTU_ACERCA = "Acerca de SlugIn"
    APLI_SLUG_ROTU_VISTA = "Vista con los pozos ensayados"
    APLI_SLUG_AVISO001 = "Error de estimación"
    APLI_SLUG_AVISO002 = "factor de forma"
    APLI_SLUG_AVISO003 = "pendiente ajustada"
    APLI_SLUG_AVISO004 = "punto de corte H/H0"
    APLI_SLUG_AVISO005 = "conductividad hidráulica"
    APLI_SLUG_AVISO006 = "transmisividad hidráulica"
    APLI_SLUG_AVISO007 = "ascenso inicial"
    APLI_SLUG_AVISO008 = "resultados óptimos"
    APLI_SLUG_AVISO009 = "longitud efectiva de la columna de agua"
    APLI_SLUG_AVISO080 = "La capa con la situación de los pozos ha cambiado"
    APLI_SLUG_AVISO101 = "El caudal no puede ser 0 en los ensayos de carga constante"
    APLI_SLUG_AVISO102 = "Para el cálculo por este método Li y Rw no pueden valer 0"
    APLI_SLUG_AVISO201 = "Fiab. BAJA"
    APLI_SLUG_AVISO202 = "Fiab. MEDIA"
    APLI_SLUG_AVISO203 = "Fiab. ALTA"

    ' These must match the initializer of aTipo_MetoEnsayo so the Spanish names read the same
    ' before and after a language round trip.
    aTipo_MetoEnsayo(0) = "Ninguno"
    aTipo_MetoEnsayo(1) = "Carga variable"
    aTipo_MetoEnsayo(2) = "Carga constante"

    aTipo_MetoInterpreta(0) = "Ninguno"
    aTipo_MetoInterpreta(1) = "Hvorslev"
    aTipo_MetoInterpreta(2) = "Bouwer-Rice"
    aTipo_MetoInterpreta(3) = "Cooper-Bredehoeft-Papadopulus"
    aTipo_MetoInterpreta(4) = "Lefranc"
    aTipo_MetoInterpreta(5) = "Gilg-Gavard"
    aTipo_MetoInterpreta(6) = "Alta Conductividad"
End Sub
''' <summary>
''' Sorts collections of clsEnsayoSlug through the non-generic IComparer, for example with
''' Array.Sort or ArrayList.Sort, into ascending interval order.
''' </summary>
Public Class comparaEnsayos
    Implements IComparer

    ''' <summary>
    ''' Returns 0 when either argument is not a clsEnsayoSlug, including Nothing, because TypeOf is
    ''' False for Nothing, so such items count as equal to anything.
    ''' </summary>
    Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim nRta As Integer = 0
        ' And evaluates both type tests; the casts below run only when both objects are tests, so
        ' none of them can throw.
        If TypeOf (x) Is clsEnsayoSlug And TypeOf (y) Is clsEnsayoSlug Then
            Dim nTrx1 As Double = CType(x, clsEnsayoSlug).nIniTramo
            Dim nTrx2 As Double = CType(x, clsEnsayoSlug).nFinTramo
            Dim nTry1 As Double = CType(y, clsEnsayoSlug).nIniTramo
            Dim nTry2 As Double = CType(y, clsEnsayoSlug).nFinTramo
            ' x sorts after y when its start depth is greater than y's, and with equal starts when
            ' its end depth is greater. For example, x at 10–20 and y at 5–30 gives 1, because 10 > 5.
            If nTrx1 <> nTry1 Then
                nRta = nTrx1.CompareTo(nTry1)
            Else
                ' Equal start and end depths give 0, so tests with identical intervals keep no set
                ' order relative to each other after sorting.
                nRta = nTrx2.CompareTo(nTry2)
            End If
        End If
        Return nRta
    End Function
End Class

End Module

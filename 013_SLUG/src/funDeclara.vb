' Shared module state used across the application: the executing assembly, the main and splash
' forms, the application and manual base names, the project and manual files, and display and
' working flags. The language code comes from the saved settings when the module starts, and the
' two availability flags are set once from ComprobarAplicacion.
Imports System.Windows.Forms
Imports funGDI.funGDI
Imports funGene
Imports funGene.funGene
Module funDeclara

    Public eseExe As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
    Public fSlug As frmSlug
    Public fSplash As frmPresenta


    Public sNombreApli As String = "SlugIn"
    ''' <summary>
    ''' Base name of the manual; the language menu adds ".pdf" or "_eng.pdf" to it.
    ''' </summary>
    Public sNombreManual As String = "Manual_SlugIn"
    
    Public dirEjemplos As String = "C:\Ejemplos_SlugIn"
    
    'Para uso genérico
    Public oArchivoEx As New clsArchivo
    Public bHayExcel As Boolean = ComprobarAplicacion("Excel.Application")
    Public bHayWord As Boolean = ComprobarAplicacion("Word.Application")

    Public bNoseGrabaProyecto As Boolean = False
    'Declaraciones de la forma "frmSlug"
    Public bVerAcercaDe As Boolean
    Public bLlamadaExt As Boolean
    Public oDirLlamaEx As clsArchivo
    Public dirTrabajo As String
    Public oManual As clsArchivo

    ''' <summary>
    ''' Read once from My.Settings; the language menu changes it later.
    ''' </summary>
    Public idiomaAplicacion As String = My.Settings.idioma
    Public miSerieCopia As funTrasero.clsRepresentaSerie = Nothing

    Public oArchiBD As clsArchivo
    Friend oColorSelSi As Color = Color.FromArgb(221, 236, 254)
    Friend oColorSelNo As Color = SystemColors.Window

    Public elToolTip As New ToolTip
    Public fIni As Date, fFin As Date

    Public sRotu1 As String, _
      sRotu2 As String, _
      sRotu3 As String, _
      sRotu4 As String


    Public ITEMAX As Integer, ERMIN As Single, DIFER As Single
    Public bVerNotas As Boolean

End Module

' Holds module-wide settings: fixed constants, public x/y bounds and a data-directory property
' kept in a shared field.
Imports funGene.funGeneral
Imports funGene.clsGeneral
Imports funSuiteCH.funSuiteCH
Imports funGene.clsINTA
Imports braraZo.braraZo
Imports funComunes.funComunes
Imports funComunes.clsComunes
Imports funGDI.funGDI
Imports System.Windows.Forms

#Region " Programa Principal "
Partial Public Module brimeTec

    Private Const sTab As String = "   "

    Private Const nJusD As Integer = 10
    Private Const nJusI As Integer = 15


    ''' <summary>
    ''' Min/max pairs give a square extent, 120000 on each side; these fields are public and
    ''' writable.
    ''' </summary>
    Public xAlimin As Integer = 665000
    Public yAlimin As Integer = 4190000
    Public xAlimax As Integer = 785000
    Public yAlimax As Integer = 4310000

    ''' <summary>
    ''' Both get and set go to funDeclara.oDirDatos, so readers see the last value set.
    ''' </summary>
    Public Property DirDatos() As funGene.clsArchivo
        Get
            Return funDeclara.oDirDatos
        End Get
        Set(ByVal Value As funGene.clsArchivo)
            funDeclara.oDirDatos = Value
        End Set
    End Property

End Module
#End Region

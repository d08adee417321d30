' Option Strict Off lets a bag of public connection and display settings be filled from loosely
' typed values. The constructor calls iniciaClase, which gives every field its starting value,
' including fresh lists and clsArchivo objects. miRect turns the four Double extent fields into a
' clsGeoRectangulo on demand.
Option Strict Off
Option Explicit On
Imports Microsoft
Imports funGene
Imports funGDI

Public Class clsConexionExterna

    Public ext_Modo As Boolean = False
    Public ext_Archivo As clsArchivo
    ''' <summary>
    ''' Builds a new rectangle on each call from the current extent fields, narrowed to Single, so
    ''' changing the returned object does not change ext_xMin..ext_yMax.
    ''' </summary>
    Public Function miRect() As clsGeoRectangulo
        Dim rRect As clsGeoRectangulo
        rRect = New clsGeoRectangulo(CSng(ext_xMin), CSng(ext_yMin), CSng(ext_xMax), CSng(ext_yMax))
        Return rRect
    End Function
    Public ext_Particu As Integer = 0              'Particularidad
    Public ext_SiNo As Boolean
    Public ext_Visible As Boolean = True
    Public ext_FijaDirImagenes As Boolean = False
    Public ext_PathBMP As String
    Public ext_Pregunto As Boolean = True
    Public ext_ObjBmp As Boolean = False
    Public ext_bmp As Bitmap
    Public ext_EscalaResu As Integer = 10000
    Public ext_Escala As Integer = 0
    Public ext_xMin As Double
    Public ext_yMin As Double
    Public ext_xMax As Double
    Public ext_yMax As Double
    Public ext_Nombre As String
    Public ext_Codigo As Integer
    Public ext_IDE As Integer
    Public ext_Lista As ArrayList
    Public ext_ListaTema As ArrayList

    Public ext_TamPuntos As Integer
    Public ext_ListaPuntos() As PointF

    Public ext_EscalaGraf As Byte = 0
    Public ext_ArchivoAux As clsArchivo

    Public ext_LimitoVistas As Boolean = False


    Public Sub New()
        iniciaClase()
    End Sub

    ''' <summary>
    ''' Repeats the field initializers and adds the extent, lists and file objects; calling it again
    ''' replaces the lists and clsArchivo instances rather than clearing them.
    ''' </summary>
    Protected Sub iniciaClase()
        ext_Modo = False
        ext_Archivo = New clsArchivo
        ext_Particu = 0
        ext_SiNo = False
        ext_Visible = True
        ext_FijaDirImagenes = False
        ext_PathBMP = ""
        ext_Pregunto = True
        ext_ObjBmp = False
        ext_bmp = Nothing
        ext_EscalaResu = 10000
        ext_Escala = 0
        ' With these defaults, miRect spans 785000 - 665000 = 120000 by 4310000 - 4190000 =
        ' 120000, a square.
        ext_xMin = 665000
        ext_yMin = 4190000
        ext_xMax = 785000
        ext_yMax = 4310000
        ext_Nombre = ""
        ext_Codigo = 0
        ext_IDE = 0
        ext_Lista = New ArrayList
        ext_ListaTema = New ArrayList

        ext_TamPuntos = 0
        ' This leaves a one-element array (index 0), while ext_TamPuntos starts at 0.
        ReDim ext_ListaPuntos(0)

        ext_EscalaGraf = 0
        ext_ArchivoAux = New clsArchivo

    End Sub

End Class

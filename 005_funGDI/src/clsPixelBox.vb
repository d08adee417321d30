' A PictureBox that sets a chosen interpolation mode on the paint Graphics before the base class
' draws, so a scaled image is drawn with that mode. Clones copy only that mode.
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing
Public Class clsPixelBox
    Inherits PictureBox

    Dim _modoInterpolacion As Drawing2D.InterpolationMode

    '------------------------------------------------------------------------------------


    Public Property ModoInterpolacion() As InterpolationMode
        Get
            Return _modoInterpolacion

        End Get
        Set(ByVal value As InterpolationMode)
            _modoInterpolacion = value

        End Set
    End Property

    Public Sub New()
        iniciaClase()
    End Sub


    Public Function clonaClase() As clsPixelBox
        clonaClase = New clsPixelBox
        clonaClase.copiaClase(Me)

    End Function
    Public Sub copiaClase(ByVal oClaseOri As clsPixelBox)
        Me._modoInterpolacion = oClaseOri._modoInterpolacion

    End Sub

    Private Sub iniciaClase()
        Me._modoInterpolacion = InterpolationMode.Default

    End Sub

    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        ' This must be set before MyBase.OnPaint, because the base painting reads the mode from
        ' this Graphics when it draws.
        pe.Graphics.InterpolationMode = _modoInterpolacion
        MyBase.OnPaint(pe)

    End Sub


End Class

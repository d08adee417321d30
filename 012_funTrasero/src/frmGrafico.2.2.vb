Imports System.Drawing.Drawing2D

Partial Public Class frmGrafico
    Inherits System.Windows.Forms.Form
    Implements funGene.funDeclara.IConNombre
    Implements funDeclara.IConGrafico

    ''' <summary>
    ''' WithEvents lets any method declaring Handles VScroll1 receive this scrollbar's events.
    ''' </summary>
    Public WithEvents VScroll1 As System.Windows.Forms.VScrollBar

End Class

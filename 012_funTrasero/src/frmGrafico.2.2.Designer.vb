Partial Public Class frmGrafico
    Inherits System.Windows.Forms.Form
    Implements funGene.funDeclara.IConNombre, funDeclara.IConGrafico

End Class

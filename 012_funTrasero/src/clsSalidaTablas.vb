' Keeps the tables and named tabs of one output, with a name and title beside them. Tabs and
' tables sit in two separate lists. Adding a table increments the counter of each tab whose name
' equals the table's description, so tabs should be added before their tables. Tables are looked
' up by ID, and tabs by enumeration.
Option Strict Off
Option Explicit On
Imports funGene
Public Class clsSalidaTablas
    Private _miNombre As String = ""
    Private _miTitulo As String = ""
    Private misPestas As New ArrayList

    ''' <summary>
    ''' Each tab with a matching name is incremented, so duplicate tab names each count the table. A
    ''' table that matches no tab is still stored, and the result is always True.
    ''' </summary>
    Public Function AddTabla(ByVal miTabla As clsTabla) As Boolean
        Dim miPesta As miPestaña

        For Each miPesta In misPestas
            If miPesta.Nombre = miTabla.Descripcion Then
                miPesta.Numero += 1
            End If
        Next

        misTablas.Add(miTabla)
        Return True

    End Function

    Public Function NumPestañas() As Integer
        Return misPestas.Count
    End Function

    Public Function AddPesta(ByVal miPesta As String) As Boolean
        Dim miPestaña As New miPestaña

        miPestaña.Nombre = miPesta
        miPestaña.Numero = 0
        Me.misPestas.Add(miPestaña)

        Return True
    End Function

    Public Function AddPesta(ByVal miPesta As miPestaña) As Boolean
        Me.misPestas.Add(miPesta)
        Return True
    End Function

    Private misTablas As New ArrayList

    Public Function NumTablas() As Integer
        Return Me.misTablas.Count
    End Function

    ''' <summary>
    ''' Callers get the live list, so changes they make show up here.
    ''' </summary>
    Public Function EnumeraPestañas() As ArrayList
        Return misPestas
    End Function

    Public Function EnumeraTablas() As ArrayList
        Return Me.misTablas
    End Function

    ''' <summary>
    ''' Linear scan that returns the first table with that ID, or Nothing when none matches.
    ''' </summary>
    Public Function Item(ByVal numTabla As Integer) As clsTabla
        Dim miTabla As clsTabla

        For Each miTabla In misTablas
            If miTabla.ID = numTabla Then Return miTabla
        Next

        Return Nothing

    End Function

    Public Property Nombre() As String
        Get
            Return Me._miNombre
        End Get
        Set(ByVal value As String)
            Me._miNombre = value
        End Set
    End Property

    Public Property Titulo() As String
        Get
            Return Me._miTitulo
        End Get
        Set(ByVal value As String)
            Me._miTitulo = value
        End Set
    End Property

    Public Property Pestañas() As ArrayList
        Get
            Return Me.misPestas
        End Get
        Set(ByVal value As ArrayList)
            ' Later AddTabla calls count against the replacement list.
            Me.misPestas = value
        End Set
    End Property
End Class

Public Class miPestaña
    Public Nombre As String
    ''' <summary>
    ''' Set to 0 by the string overload of AddPesta, then raised by AddTabla.
    ''' </summary>
    Public Numero As Integer
End Class

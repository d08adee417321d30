''' <summary>Estado de un nodo del TreeListView: plegado o desplegado.</summary>
Public Enum NodeState
    Collapsed
    Expanded
End Enum

''' <summary>Orden de los nodos de una NodeCollection.</summary>
Public Enum SortType
    NoSort
    IDAscending
    IDDescending
    TextAscending
    TextDescending
End Enum

''' <summary>
''' Describes one sort key as a property name with a direction, plus a collection of such keys that
''' can be looked up by name or by position.
''' </summary>
Public Interface ISortPropertyInfo
    Property PropertyName() As String
    Property SortDirection() As Enumerations.SortDirection
End Interface


''' <summary>
''' Extends ICollection so sort keys can be counted and enumerated, while adding, removing and
''' finding keys work by property name or index.
''' </summary>
Public Interface ISortPropertyInfoCollection
    Inherits System.Collections.ICollection
    Default ReadOnly Property Item(ByVal Name As String) As ISortPropertyInfo
    Default ReadOnly Property Item(ByVal Index As Integer) As ISortPropertyInfo
    Function Add(ByVal Item As ISortPropertyInfo) As Integer
    Function Add(ByVal PropertyName As String) As Integer
    Function Add(ByVal PropertyName As String, ByVal Direction As Enumerations.SortDirection) As Integer
    Sub AddRange(ByVal Item() As ISortPropertyInfo)
    Sub Remove(ByVal Name As String)
    Sub Clear()
    Function Contains(ByVal Name As String) As Boolean
    Function IndexOf(ByVal Name As String) As Integer
End Interface

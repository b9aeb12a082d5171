''' <summary>
''' Keeps sort properties in insertion order, keyed case-insensitively by property name, so adding a
''' name again replaces its entry in place. Every Add overload funnels into the one taking an
''' ISortPropertyInfo. Lookups by name go through IndexOf and give Nothing or -1 when the name is
''' absent. Entries are stored in InnerList directly, bypassing CollectionBase's insert and remove
''' hooks.
''' </summary>
Public Class SortPropertyInfoCollection
    Inherits CollectionBase
    Implements ISortPropertyInfoCollection

    Default Public ReadOnly Property Item(ByVal Name As String) As ISortPropertyInfo Implements ISortPropertyInfoCollection.Item
        Get
            ' A missing name makes IndexOf return -1, which the integer overload turns into
            ' Nothing.
            Return Item(IndexOf(Name))
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Integer) As ISortPropertyInfo Implements ISortPropertyInfoCollection.Item
        Get
            If Index >= 0 AndAlso Index < Me.InnerList.Count Then
                Return CType(InnerList(Index), ISortPropertyInfo)
            Else : Return Nothing
            End If
        End Get
    End Property

    Public Function Add(ByVal PropertyName As String) As Integer Implements ISortPropertyInfoCollection.Add
        Return Add(New SortPropertyInfo(PropertyName))
    End Function

    Public Function Add(ByVal PropertyName As String, ByVal Direction As Enumerations.SortDirection) As Integer Implements ISortPropertyInfoCollection.Add
        Return Add(New SortPropertyInfo(PropertyName, Direction))
    End Function

    Public Function Add(ByVal Item As ISortPropertyInfo) As Integer Implements ISortPropertyInfoCollection.Add
        Dim LocalIndex As Integer = IndexOf(Item.PropertyName)
        If LocalIndex >= 0 Then
            Me.InnerList(LocalIndex) = Item 'replace properties
        Else
            Me.InnerList.Add(Item) 'add the property to the list
        End If
        ' Returns the position of the replaced entry, or -1 when the item was appended, not its
        ' new index.
        Return LocalIndex
    End Function

    Public Sub Remove(ByVal Name As String) Implements ISortPropertyInfoCollection.Remove
        Dim LocalIndex As Integer = IndexOf(Name) 'find index
        If LocalIndex >= 0 Then
            Me.InnerList.RemoveAt(LocalIndex)
        End If
    End Sub

    Public Function Contains(ByVal Name As String) As Boolean Implements ISortPropertyInfoCollection.Contains
        Return IndexOf(Name) >= 0
    End Function

    Public Function IndexOf(ByVal Name As String) As Integer Implements ISortPropertyInfoCollection.IndexOf
        Dim i As Integer
        For i = 0 To Me.InnerList.Count - 1
            ' Compare with ignoreCase True makes "Name" and "NAME" the same entry.
            If String.Compare(Name, CType(Me.InnerList(i), ISortPropertyInfo).PropertyName, True) = 0 Then
                Return i
            End If
        Next
        Return -1
    End Function

    Public Sub Clear() Implements ISortPropertyInfoCollection.Clear
        Me.InnerList.Clear()
    End Sub

    Public Sub AddRange(ByVal Item() As ISortPropertyInfo) Implements ISortPropertyInfoCollection.AddRange
        ' A name repeated within the array replaces its earlier entry and keeps that entry's
        ' position.
        For Each FilterProperty As ISortPropertyInfo In Item
            Add(FilterProperty)
        Next
    End Sub
End Class

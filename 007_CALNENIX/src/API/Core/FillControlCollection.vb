' Keeps fill settings keyed by property path, in path order, with case-insensitive lookup. Beside
' the item list it keeps _Index, a sorted ArrayList of the same paths at the same positions, and
' every lookup is a binary search of _Index. Add and Remove change both lists together so
' positions stay aligned. The string indexer creates a default item for a path that is missing.
Imports System.Runtime.Serialization.Formatters

Namespace API.Core

<Serializable()> _
Public Class FillControlCollection
  Inherits CollectionBase
  Implements IFillControlCollection

  ''' <summary>
  ''' Must stay sorted and aligned index-for-index with List, or BinarySearch gives wrong answers.
  ''' </summary>
  Private _Index As New ArrayList
  Private _Comparer As New CaseInsensitiveComparer
  Private _Schema As ISchema

  Public Sub New(ByVal Schema As ISchema)
    _Schema = Schema
  End Sub

  Default Public Overloads ReadOnly Property Item( _
            ByVal Index As Integer) As IFillControlItem Implements IFillControlCollection.Item
    Get
      If Index >= 0 AndAlso Index < MyBase.List.Count Then
        Return DirectCast(MyBase.List(Index), IFillControlItem)
      Else
        Return Nothing
      End If
    End Get
  End Property

  Default Public Overloads ReadOnly Property Item( _
            ByVal PropertyPath As String) As IFillControlItem Implements IFillControlCollection.Item
    Get
      Dim index As Integer = IndexOf(PropertyPath)
      If index < 0 Then
        ' Reading an unknown path inserts a new FillControlItem, so lookups by path return an item
        ' rather than Nothing.
        index = Add(PropertyPath)
      End If
      Return Item(index)
    End Get
  End Property

  Public ReadOnly Property Schema() As ISchema Implements IFillControlCollection.Schema
    Get
      Return _Schema
    End Get
  End Property

  Public Function Add(ByVal Item As IFillControlItem) As Integer Implements IFillControlCollection.Add
    Dim index As Integer = Me.IndexOf(Item.PropertyPath)
    If index >= 0 Then
      MyBase.List(index) = Item
    Else
      ' BinarySearch returns the complement of the insertion point for a missing path. For
      ' example, with _Index {"Address","Orders"}, searching "Items" returns -2, and Not -2 gives
      ' 1, so the item lands between them.
      index = Not index
      MyBase.List.Insert(index, Item)
      _Index.Insert(index, Item.PropertyPath)
    End If
    Return index
  End Function

  Public Function Add(ByVal PropertyPath As String) As Integer Implements IFillControlCollection.Add
    Return Add(New FillControlItem(Schema, PropertyPath))
  End Function

  Public Overloads Sub Remove(ByVal PropertyPath As String) Implements IFillControlCollection.Remove
    Dim index As Integer = IndexOf(PropertyPath)
    If index >= 0 Then
      MyBase.List.RemoveAt(index)
      _Index.RemoveAt(index)
    End If
  End Sub

  Public Overloads Sub Remove(ByVal Item As IFillControlItem) Implements IFillControlCollection.Remove
    Remove(Item.PropertyPath)
  End Sub

  Public Function Contains(ByVal PropertyPath As String) As Boolean Implements IFillControlCollection.Contains
    Return (IndexOf(PropertyPath) >= 0)
  End Function

  Public Function IndexOf(ByVal PropertyPath As String) As Integer Implements IFillControlCollection.IndexOf
    Return _Index.BinarySearch(PropertyPath, _Comparer)
  End Function

End Class

End Namespace

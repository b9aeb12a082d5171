' Keeps keyed objects in a list alongside a sorted index that maps each key, ignoring case, to the
' item's position. The collection's completion hooks rewrite index entries whenever items are
' inserted, removed, replaced or cleared, so a lookup by key is a binary search rather than a
' scan. Items must implement IKeyedObject, because every hook casts to it.
Namespace API.Core
    ''' <summary>
    ''' Pairs a key with a list position. ToString returns the key, so the comparer can match
    ''' entries against plain key strings.
    ''' </summary>
    Public Structure IndexEntry
        Dim Key As String
        Dim Pointer As Integer

        Public Sub New(ByVal Key As String, _
         ByVal Pointer As Integer)
            Me.Key = Key
            Me.Pointer = Pointer
        End Sub

        Public Overrides Function ToString() As String
            Return Key
        End Function

    End Structure

    ''' <summary>
    ''' Compares any two objects by their ToString text, ignoring case, and treats Nothing as an
    ''' empty string. This lets BinarySearch compare stored entries with a search key.
    ''' </summary>
    Public Class IndexEntryComparer
        Implements IComparer

        Private _Comparer As New _
         CaseInsensitiveComparer

        Public Function Compare(ByVal x As Object, _
         ByVal y As Object) As Integer _
         Implements IComparer.Compare

            Dim X2, Y2 As String

            If x Is Nothing Then X2 = "" Else X2 = x.ToString()
            If y Is Nothing Then Y2 = "" Else Y2 = y.ToString()

            Return _Comparer.Compare(X2, Y2)

        End Function
    End Class

    Public Class KeyedObjectCollection
        Inherits CollectionBase
        Implements IKeyedObjectCollection

        Private _KeyIndex As New KeyIndex

#Region "Methods"
        Public Function Contains(ByVal Key As String) As Boolean _
            Implements IKeyedObjectCollection.Contains

            Return IndexOf(Key) >= 0

        End Function

        Public Function IndexOf(ByVal Key As String) As Integer _
            Implements IKeyedObjectCollection.IndexOf

            ' Returns -1 when the key is not indexed.
            Return _KeyIndex(Key)

        End Function

#End Region

#Region "Events"
        Protected Overrides Sub OnClearComplete()
            _KeyIndex.Clear()
        End Sub

        ''' <summary>
        ''' Items after the insert point moved up by one, so they are re-indexed first. Example:
        ''' inserting X at 0 into [A, B] sets A to 1 and B to 2, then X to 0.
        ''' </summary>
        Protected Overrides Sub OnInsertComplete(ByVal index As Integer, _
                ByVal value As Object)
            For i As Integer = index + 1 To InnerList.Count - 1
                _KeyIndex.Add(CType(InnerList(i), IKeyedObject).Key, i)
            Next
            _KeyIndex.Add( _
                CType(value, IKeyedObject).Key, _
                index)
        End Sub

        Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, _
                ByVal value As Object)
            ' Items from the removed slot onward moved down by one and are re-indexed at their new
            ' positions.
            _KeyIndex.Remove( _
                CType(value, IKeyedObject).Key)
            For i As Integer = index To InnerList.Count - 1
                _KeyIndex.Add(CType(InnerList(i), IKeyedObject).Key, i)
            Next
        End Sub

        Protected Overrides Sub OnSetComplete(ByVal index As Integer, _
                ByVal oldValue As Object, ByVal newValue As Object)
            ' A set does not shift other items, so only the replaced item's entry changes.
            If CType(oldValue, IKeyedObject).Key.ToUpper <> _
             CType(newValue, IKeyedObject).Key Then
                _KeyIndex.Remove( _
                    CType(oldValue, IKeyedObject).Key)
                _KeyIndex.Add( _
                    CType(newValue, IKeyedObject).Key, _
                    index)
            End If
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Entries are kept sorted by key so that BinarySearch can locate them.
    ''' </summary>
    Public Class KeyIndex
        Private _InnerList As New ArrayList
        Private _Comparer As New IndexEntryComparer

#Region "Properties"
        Default Public ReadOnly Property Item(ByVal Key As String) As Integer
            Get
                Dim i As Integer

                i = IndexOf(Key)
                If i >= 0 Then
                    Return CType(_InnerList.Item(i), IndexEntry).Pointer
                Else
                    Return -1
                End If

            End Get
        End Property

#End Region

#Region "Methods"
        ''' <summary>
        ''' Adding an existing key overwrites its position, so each key maps to a single position.
        ''' </summary>
        Public Sub Add(ByVal Key As String, _
                ByVal Pointer As Integer)
            Dim i As Integer

            i = IndexOf(Key)
            If i >= 0 Then
                _InnerList(i) = New IndexEntry(Key, Pointer)
            Else
                ' BinarySearch returns the bitwise complement of the insertion point for a missing
                ' key, and Not restores it. Example: with A and C stored, searching B returns -2,
                ' and Not -2 is 1.
                _InnerList.Insert(Not i, New IndexEntry(Key, Pointer))
            End If
        End Sub

        Public Sub Remove(ByVal Key As String)
            Dim i As Integer

            i = IndexOf(Key)
            If i >= 0 Then _InnerList.RemoveAt(i)
        End Sub

        Public Sub Clear()
            _InnerList.Clear()
        End Sub

        Public Function Contains(ByVal Key As String) As Boolean
            Return IndexOf(Key) >= 0
        End Function

#End Region

#Region "Implementation"
        Private Function IndexOf(ByVal Key As String) As Integer

            Return _InnerList.BinarySearch(Key, _Comparer)

        End Function

#End Region

    End Class
	
End Namespace

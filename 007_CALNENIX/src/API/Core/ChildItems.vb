Imports System.Collections.ObjectModel
Imports System.Collections

Namespace API.Core
<Serializable()>
Public Class ChildItem

    Private _Key As String
    Private _Value As IBusinessObjectCollection

    Protected Sub New()

    End Sub

    Public Sub New(ByVal Key As String, ByVal Value As IBusinessObjectCollection)
        Me.New()
        _Key = Key
        _Value = Value
    End Sub

    ''' <summary>
    ''' Gets the Key or Column Title
    ''' </summary>
    Public ReadOnly Property Key() As String
        Get
            Return _Key
        End Get
    End Property

    ''' <summary>
    ''' Gets the Value
    ''' </summary>
    Public ReadOnly Property Value() As IBusinessObjectCollection
        Get
            Return _Value
        End Get
    End Property

End Class

''' <summary>
''' Keys match regardless of case, and every lookup is a linear scan. Only Add(Key, Value) checks
''' for duplicates, while the inherited Add(ChildItem) and Insert do not.
''' </summary>
<Serializable()>
Public Class ChildItems(Of T)
    Inherits Collection(Of ChildItem)
    ''' <summary>Creates a new ChildItem (Key, Value) pair in the collection</summary>
    ''' <param name="Key">Required. Key uniquely identifying the object in this collection instance.</param>
    ''' <param name="Value">Required. The object to be stored associated with the Key.</param>
    ''' <exception cref="System.ArgumentNullException">The value of key or value is null</exception>
    Public Overloads Sub Add(ByVal Key As String, ByVal Value As IBusinessObjectCollection)
        ' A key already present in any casing is skipped silently, and the first value stays.
        If Not ContainsKey(Key) Then
            Me.Add(New ChildItem(Key, Value))
        End If
    End Sub

    ''' <summary>Determines whether the ChildItems contains the specified key.</summary>
    ''' <param name="Key">The key to locate in the ChildItems.</param>
    ''' <returns>true if the ChildItems contains an element with the key; otherwise, false.</returns>
    Public Function Contains(ByVal Key As String) As Boolean
        For Each item As ChildItem In Me.Items
            ' ToUpper uses the current culture, so matching follows that culture's casing rules.
            If item.Key.ToUpper = Key.ToUpper Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>Determines whether the ChildItems contains the specified key.</summary>
    ''' <param name="Key">The key to locate in the ChildItems.</param>
    ''' <returns>true if the ChildItems contains an element with the key; otherwise, false.</returns>
    Public Function ContainsKey(ByVal Key As String) As Boolean
        Return Contains(Key)
    End Function

    ''' <summary>Removes the ChildItem by the key</summary>
    ''' <param name="Key">Required. Key of the object in this collection instance.</param>
    Public Overloads Sub Remove(ByVal Key As String)
        For Each item As ChildItem In Me.Items
            If item.Key.ToUpper = Key.ToUpper Then
                ' Leaving right after Remove matters, because continuing the For Each over a
                ' changed list would throw InvalidOperationException. Only the first match is
                ' removed.
                Me.Remove(item)
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>Gets the value associated with the specified key. </summary>
    ''' <param name="Key">The key whose value to get.</param>
    ''' <value>The value associated with the specified key.</value>
    ''' <returns>IBusinessObjectCollection object or Nothing if the key was not found.</returns>
    Default Public Overloads ReadOnly Property Item(ByVal Key As String) As IBusinessObjectCollection
        Get
            ' Nothing is returned both for a missing key and for a key stored with a Nothing
            ' value; ContainsKey tells them apart.
            For Each child As ChildItem In Me.Items
                If child.Key.ToUpper = Key.ToUpper Then
                    Return child.Value
                End If
            Next
            Return Nothing
        End Get
    End Property

    ''' <summary>Gets an ArrayList containing the keys of the ChildItems collection.</summary>
    ''' <value>An ArrayList containing the keys of the ChildItems collection.</value>
    ''' <returns>An ArrayList of type String containing the keys of the ChildItems collection.</returns>
    Public ReadOnly Property Keys() As ArrayList
        Get
            ' A new ArrayList is built on each call, so changing it leaves the collection
            ' untouched. Keys and Values list items in the same order.
            Dim a As New ArrayList
            For Each item As ChildItem In Me.Items
                a.Add(item.Key)
            Next
            Return a
        End Get
    End Property
    ''' <summary>Gets an ArrayList containing the values associated with the keys in the ChildItems collection.</summary>
    ''' <value>An ArrayList containing the values associated with the keys in the ChildItems collection.</value>
    ''' <returns>An ArrayList of type Object containing the values associated with the keys in the ChildItems collection.</returns>
    Public ReadOnly Property Values() As ArrayList
        Get
            Dim a As New ArrayList
            For Each item As ChildItem In Me.Items
                a.Add(item.Value)
            Next
            Return a
        End Get
    End Property
End Class
End Namespace

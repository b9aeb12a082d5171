' Keeps code parameters keyed by name, ignoring case, and raises ListChanged for additions, value
' changes and removals made through its own methods. Adding a name that is already present copies
' only the new value onto the stored parameter. That parameter keeps its IsColumnReference flag,
' and ItemChanged is reported at its index.
Namespace API.Core
<Serializable>
Public Class CodeParameterList
    Inherits Collections.CollectionBase
    Implements ICodeParameterList

    Public Event ListChanged As ComponentModel.ListChangedEventHandler Implements ICodeParameterList.ListChanged

    ''' <summary>
    ''' Indexes out of range return Nothing, including the -1 that a failed name lookup produces.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As ICodeParameter Implements ICodeParameterList.Item
        Get
            If Index >= 0 AndAlso Index < List.Count Then
                Return CType(List.Item(Index), ICodeParameter)
            End If
            Return Nothing
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Name As String) As ICodeParameter Implements ICodeParameterList.Item
        Get
            Return Item(KeyIndex(Name))
        End Get
    End Property

    Public Function Contains(ByVal Name As String) As Boolean
        Return (KeyIndex(Name) >= 0)
    End Function

    ''' <summary>
    ''' Example: with "SubCustomerId" stored at index 1, adding "subcustomerid" with value "7" sets
    ''' that parameter's value to "7", raises ItemChanged for index 1 and returns 1.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As ICodeParameter) As Integer Implements ICodeParameterList.Add
        Dim nIndex As Integer = KeyIndex(Item.Name)
        If nIndex < 0 Then
            nIndex = List.Add(Item)
            RaiseEvent ListChanged(Me, New ComponentModel.ListChangedEventArgs(ComponentModel.ListChangedType.ItemAdded, nIndex))
            Return nIndex
        End If
        DirectCast(List.Item(nIndex), ICodeParameter).Value = Item.Value
        RaiseEvent ListChanged(Me, New ComponentModel.ListChangedEventArgs(ComponentModel.ListChangedType.ItemChanged, nIndex))
        Return nIndex
    End Function

    Public Overloads Function Add(ByVal Name As String, ByVal Value As String,
            Optional ByVal IsColumnReference As Boolean = False) As Integer Implements ICodeParameterList.Add
        Return Me.Add(New CodeParameter(Name, Value, IsColumnReference))
    End Function

    Public Overloads Sub Remove(ByVal Item As ICodeParameter) Implements ICodeParameterList.Remove
        Dim nIndex As Integer = List.IndexOf(Item)
        If nIndex >= 0 Then
            List.Remove(Item)
            RaiseEvent ListChanged(Me, New ComponentModel.ListChangedEventArgs(ComponentModel.ListChangedType.ItemDeleted, nIndex))
        End If
    End Sub

    ''' <summary>
    ''' Casts each item to the concrete CodeParameter, so every stored item must be one. Names are
    ''' compared in lower case.
    ''' </summary>
    Private Function KeyIndex(ByVal Name As String) As Integer
        For Index As Integer = 0 To List.Count - 1
            If CType(List.Item(Index), CodeParameter).Name.ToLower = Name.ToLower Then
                Return Index
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Clears both views of the collection. This class raises no ListChanged event for the
    ''' clearing.
    ''' </summary>
    Protected Overridable Sub Dispose()
        List.Clear()
        InnerList.Clear()
    End Sub

    Private Sub IDisposable_Dispose() Implements IDisposable.Dispose
        Dispose()
    End Sub
End Class
End Namespace

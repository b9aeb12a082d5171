' Ordered list of property infos with two case-insensitive lookups: one by property name, and one
' by column name for value properties. Add stamps each item with the list's schema. Name lookups
' try the property name first and then the column name. Both lookups map names to list positions
' and are built on first use. Inserts update them in place and clearing empties them. Any removal
' discards them, because it shifts positions, so they are rebuilt from the current contents on
' next use. Failed lookups return Nothing or -1 rather than throwing.
Imports System.Collections

Namespace API.Core

    <Serializable()> _
    Public Class PropertyInfoList
        Inherits CollectionBase
        Implements IPropertyInfoList

#Region "Private"
        ''' <summary>
        ''' Maps each name to its list position; it is Nothing until the first lookup and again
        ''' after any removal.
        ''' </summary>
        Private _ixName As SortedList
        Private _ixColumn As SortedList
        Friend _Schema As ISchema
#End Region

        Public Sub New()
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            _Schema = Schema
        End Sub

        Public Function Add(ByVal Item As IPropertyInfo) As Integer Implements IPropertyInfoList.Add
            ' The list's schema replaces whatever the item had, even when the list's schema is
            ' Nothing. For a ListPropertyInfo, this also sets its relationship's SourceSchema.
            Item.Schema = _Schema
            Return MyBase.List.Add(Item)
        End Function

        Default Public ReadOnly Property Item(ByVal Index As Integer) As IPropertyInfo Implements IPropertyInfoList.Item
            Get
                ' Out-of-range positions return Nothing, including the -1 that a failed name
                ' lookup produces.
                If Index >= 0 And Index < MyBase.InnerList.Count Then
                    Return CType(MyBase.InnerList.Item(Index), IPropertyInfo)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Name As String) As IPropertyInfo Implements IPropertyInfoList.Item
            Get
                Return Item(ItemIndex(Name))
            End Get
        End Property

        Public ReadOnly Property Column(ByVal ColumnName As String) As IValuePropertyInfo Implements IPropertyInfoList.Column
            Get
                ' A missing column gives position -1 and therefore Nothing; a found item is cast
                ' to IValuePropertyInfo.
                Return CType(Item(ColumnIndexPosition(ColumnName)), IValuePropertyInfo)
            End Get
        End Property

        Public Sub Remove(ByVal Name As String) Implements IPropertyInfoList.Remove
            Dim O As IPropertyInfo
            O = Item(Name)
            ' The name is resolved by property name or column name, and nothing happens when
            ' neither matches.
            If Not (O Is Nothing) Then Remove(O)
        End Sub

        Public Sub Remove(ByVal Item As IPropertyInfo) Implements IPropertyInfoList.Remove
            If MyBase.List.Contains(Item) Then MyBase.List.Remove(Item)
        End Sub

        Public Function Contains(ByVal Name As String) As Boolean Implements IPropertyInfoList.Contains
            ' This matches either a property name or a column name; ContainsProperty and
            ' ContainsColumn each test only one of the two.
            Return (ItemIndex(Name) >= 0)
        End Function

        Public Function ContainsProperty(ByVal PropertyName As String) As Boolean Implements IPropertyInfoList.ContainsProperty
            Return (NameIndexPosition(PropertyName) >= 0)
        End Function

        Public Function ContainsColumn(ByVal ColumnName As String) As Boolean Implements IPropertyInfoList.ContainsColumn
            Return (ColumnIndexPosition(ColumnName) >= 0)
        End Function

        ''' <summary>
        ''' Keys are case-insensitive, so "customerid" finds a property named CustomerId. If one
        ''' property is named Code and another has the column Code, the first of these wins because
        ''' names are tried before columns.
        ''' </summary>
        Public ReadOnly Property ItemIndex(ByVal Name As String) As Integer Implements IPropertyInfoList.ItemIndex
            Get
                Dim Index As Integer
                'try property name first
                Index = NameIndexPosition(Name)
                If Index >= 0 Then
                    Return Index
                End If

                'try column name
                Index = ColumnIndexPosition(Name)
                If Index >= 0 Then
                    Return Index
                End If

                Return -1
            End Get
        End Property

        Private Function NameIndexPosition(ByVal Name As String) As Integer
            ' The index is built from the current contents on first use and after a removal. In
            ' between, the insert hook keeps it up to date.
            If _ixName Is Nothing Then CreateNameIndex()
            If _ixName.Contains(Name) Then
                Return CInt(_ixName.Item(Name))
            Else
                Return -1
            End If
        End Function

        Private Function ColumnIndexPosition(ByVal Name As String) As Integer
            If _ixColumn Is Nothing Then CreateColumnIndex()
            If _ixColumn.Contains(Name) Then
                Return CInt(_ixColumn.Item(Name))
            Else
                Return -1
            End If
        End Function

        Public ReadOnly Property ItemIndex(ByVal Item As IPropertyInfo) As Integer Implements IPropertyInfoList.ItemIndex
            Get
                ' Returns -1 when the item is not in the list.
                Return MyBase.List.IndexOf(Item)
            End Get
        End Property

        Protected Overrides Sub OnClearComplete()

            ' The indexes are emptied rather than dropped, so later inserts keep filling them.
            If Not (_ixName Is Nothing) Then _ixName.Clear()
            If Not (_ixColumn Is Nothing) Then _ixColumn.Clear()

        End Sub

        Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)

            Dim Name As String

            If Not _ixName Is Nothing Then
                Name = CType(value, IPropertyInfo).Name
                ' Only an index that has already been built is updated; one that is not built yet
                ' will be created from the full contents anyway. Duplicate names keep their first
                ' position, as in CreateNameIndex.
                If Not _ixName.Contains(Name) Then _ixName.Add(Name, index)
            End If

            ' Follows the same rule as CreateColumnIndex: only items flagged IsValueType are
            ' indexed, and only when their column name is not Nothing.
            If Not _ixColumn Is Nothing AndAlso CType(value, IPropertyInfo).IsValueType Then
                Name = CType(value, IValuePropertyInfo).ColumnName
                If Not Name Is Nothing AndAlso Not _ixColumn.Contains(Name) Then _ixColumn.Add(Name, index)
            End If

        End Sub

        Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)

            ' Later entries move down a place, so both indexes are dropped and built again from
            ' the current contents on their next use.
            _ixName = Nothing
            _ixColumn = Nothing

        End Sub

        Private Sub CreateNameIndex()

            Dim Name As String
            Dim Index As Integer

            ' Items are scanned in list order, so the first of several items with the same name
            ' keeps the entry.
            _ixName = New SortedList(New CaseInsensitiveComparer)
            For Index = 0 To (List.Count - 1)
                Name = CType(List.Item(Index), IPropertyInfo).Name
                If Not _ixName.Contains(Name) Then
                    _ixName.Add(Name, Index)
                End If
            Next

        End Sub

        Private Sub CreateColumnIndex()

            Dim Property_Renamed As IPropertyInfo
            Dim Name As String
            Dim Index As Integer

            _ixColumn = New SortedList(New CaseInsensitiveComparer)
            For Index = 0 To (List.Count - 1)

                Property_Renamed = CType(List.Item(Index), IPropertyInfo)

                ' Any item flagged IsValueType must implement IValuePropertyInfo, or the cast on
                ' the next line throws.
                If Property_Renamed.IsValueType = True Then
                    Name = CType(Property_Renamed, IValuePropertyInfo).ColumnName
                    If Not Name Is Nothing Then
                        If Not _ixColumn.Contains(Name) Then
                            _ixColumn.Add(Name, Index)
                        End If
                    End If
                End If

            Next

        End Sub

        ''' <summary>
        ''' Changing the schema does not restamp items already in the list; only later Add calls use
        ''' the new schema.
        ''' </summary>
        Public Property Schema() As ISchema Implements IPropertyInfoList.Schema
            Get
                Return _Schema
            End Get
            Set(ByVal Value As ISchema)
                _Schema = Value
            End Set
        End Property

    End Class

End Namespace

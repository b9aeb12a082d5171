' Collects filter conditions against one schema and renders them as SQL text. Items are stored in
' insertion order, and WhereClause joins each one's SQLClause with " and ". SQL wraps that with a
' select list built from the schema's selected value properties and with the schema's table name.
' A filter without a schema renders as empty text and rejects name-based adds. IsCacheable reports
' whether every condition uses a plain comparison operator.
Imports System.Text
Imports System.Runtime.Serialization.Formatters

Namespace API.Core

<Serializable()> _
Public Class Filter
  Inherits CollectionBase
  Implements IFilter

  Private _Schema As ISchema


#Region "Constructor"

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal Schema As ISchema)
    MyBase.New()
    _Schema = Schema
  End Sub

#End Region

#Region "Properties & Methods"

  ' Returns the schema that the filter runs against
  Public Property Schema() As ISchema Implements IFilter.Schema
    Get
      Return _Schema
    End Get
    Set(ByVal Value As ISchema)
      ' This property can only be set when the filter is empty
      If List.Count = 0 Then
        ' Assignments made while the filter holds items are ignored without error.
        _Schema = Value
      End If
    End Set
  End Property

  ' Returns the filter item at a specific index
  Default Public ReadOnly Property Item(ByVal Index As Integer) As IFilterItem Implements IFilter.Item
    Get
      If Index >= 0 AndAlso Index < List.Count Then
        Return DirectCast(List(Index), IFilterItem)
      Else
        Return Nothing
      End If
    End Get
  End Property


  ' Adds a new FilterItem
  Public Function Add(ByVal Item As IFilterItem) As Integer Implements IFilter.Add
    Return List.Add(Item)
  End Function

  Public Function Add(ByVal PropertyName As String, ByVal Value As String) As Integer Implements IFilter.Add
    Return Add(PropertyName, Enumerations.QueryOperatorEnum.Equal, Value)
  End Function

  Public Function Add(ByVal PropertyName As String, ByVal [Operator] As Enumerations.QueryOperatorEnum, ByVal Value As String) As Integer Implements IFilter.Add
    If Not _Schema Is Nothing Then
      ' The name is tried in the schema's direct value properties first, then through FindAll.
      Dim PropInfo As IValuePropertyInfo = CType(_Schema.ValueProperties(PropertyName), IValuePropertyInfo)
      If PropInfo Is Nothing Then
        PropInfo = CType(_Schema.FindAll(PropertyName), IValuePropertyInfo)
      End If
      If Not PropInfo Is Nothing Then
        ' The raw text is converted by PropInfo.SQLValue before it is stored.
        Return Add(New FilterItem(PropInfo, [Operator], PropInfo.SQLValue(Value)))
      End If
    End If
    ' -1 means nothing was added: either there is no schema or no property matched the name.
    Return -1
  End Function

  Public Function Add(ByVal RelationshipName As String, ByVal PropertyName As String, ByVal Value As String) As Integer
    If Not CType(_Schema.Schema, IPropertyInfoList)(RelationshipName) Is Nothing Then
      ' The property is looked up in the schema reached through the named relationship. The value
      ' is stored as given, without SQLValue conversion.
      Dim PropInfo As IValuePropertyInfo = CType(CType(_Schema.Schema, IPropertyInfoList)(RelationshipName).Schema.ValueProperties(PropertyName), IValuePropertyInfo)
      If Not PropInfo Is Nothing Then
        Return Add(New FilterItem(PropInfo, Enumerations.QueryOperatorEnum.Equal, Value))
      End If
    End If
    Return -1
  End Function

  Public Function Add(ByVal Filter As IFilter) As Integer Implements IFilter.Add
    Dim result As Integer
    Dim filterItem As IFilterItem
    For Each filterItem In Filter
      result = Add(filterItem)
    Next filterItem
    ' Returns the position of the last item copied, or 0 when the source filter is empty.
    Return result
  End Function

  ' Removes the given FilterItem from the current filter
  Public Sub Remove(ByVal Item As IFilterItem) Implements IFilter.Remove
    List.Remove(Item)
  End Sub


  Public Function SQL() As String Implements IFilter.SQL
    If _Schema Is Nothing Then
      Return ""
    End If

    Dim sb As New StringBuilder
    sb.Append("select ")
    sb.Append(SelectClause())
    sb.Append(CALNENIX.Common.Functions.NewLine())
    sb.Append("  from ")
    sb.Append(FromClause())
    sb.Append(CALNENIX.Common.Functions.NewLine())
    ' With no items the statement has no where clause and selects every row of the table.
    If List.Count > 0 Then
      sb.Append(" where ")
      sb.Append(WhereClause())
    End If
    Return sb.ToString
  End Function

  Public Function SelectClause() As String Implements IFilter.SelectClause
    If _Schema Is Nothing Then
      Return ""
    End If
    Dim cols As New ArrayList
    Dim p As IValuePropertyInfo
    For Each p In _Schema.ValueProperties
      If p.IsSelected Then
        cols.Add(p.ColumnName)
      End If
    Next p
    ' "*" is used only when the number of selected value properties equals _Schema.Count. For
    ' example, 5 selected of 5 gives "*", while 3 of 5 gives a list such as "A,B,C".
    If cols.Count = _Schema.Count Then
      Return "*"
    Else
      Return String.Join(",", DirectCast(cols.ToArray(GetType(System.String)), String()))
    End If
  End Function

  Public Function FromClause() As String Implements IFilter.FromClause
    If _Schema Is Nothing Then
      Return ""
    Else
      Return _Schema.TableName
    End If
  End Function

  Public Function WhereClause(Optional ByVal IncludeTableName As Boolean = False) As String Implements IFilter.WhereClause
    Dim SQL As New System.Text.StringBuilder
    Dim indx As Integer

    For indx = 0 To MyBase.List.Count - 1
      ' Each item is cast to the concrete FilterItem, so items must be FilterItem or a subclass or
      ' the cast throws. Two items give, for example, "A=1 and B=2".
      SQL.Append(CType(MyBase.List.Item(indx), FilterItem).SQLClause(IncludeTableName))
      If indx < MyBase.List.Count - 1 Then
        SQL.Append(" and ")
      End If
    Next

    Return SQL.ToString
  End Function

  Public Function IsCacheable() As Boolean Implements IFilter.IsCacheable

    Dim fi As IFilterItem
    ' An empty filter is cacheable. Any single pattern, range or list operator makes the whole
    ' filter non-cacheable.
    For Each fi In MyBase.List

      Select Case fi.Operator
        Case Enumerations.QueryOperatorEnum.Between _
          , Enumerations.QueryOperatorEnum.BeginsWith _
          , Enumerations.QueryOperatorEnum.In _
          , Enumerations.QueryOperatorEnum.Contains _
          , Enumerations.QueryOperatorEnum.[Like] _
          , Enumerations.QueryOperatorEnum.EndsWith
          Return False

      End Select
    Next

    Return True

  End Function

  ' Clears all of the FilterItems from the current filter
  Public Sub Reset() Implements IFilter.Reset
    List.Clear()
  End Sub

  Protected Sub Dispose()
    _Schema = Nothing
  End Sub

#End Region

#Region "IDisposable"

  Private Sub IDisposable_Dispose() Implements IDisposable.Dispose
    Me.Dispose()
  End Sub

#End Region


End Class

End Namespace

Imports System.Text

Namespace SqlObjects
  ''' <summary>
  ''' SELECT [DISTINCT] [TOP n] of the tables' result columns, aggregates and select expressions
  ''' FROM the tables joined by the table joins, WHERE the parameters and where expressions hold,
  ''' grouped by the plain columns when an aggregate is present, then ORDER BY. Tables and columns
  ''' are named by alias or by table name; the SQL uses the alias. The other requests on tables
  ''' build on it.
  ''' </summary>
  <Serializable()>
  Public Class SelectRequest
    Implements ISelectRequest

    Public Sub New(Optional name As String = "SelectRequest")
      Me.Name = name
    End Sub

    Private ReadOnly _Parameters As New ParameterItemCollection

    Public Property Name As String Implements IBaseRequest.Name
    Public ReadOnly Property Tables As New SelectTableCollection Implements ISelectRequest.Tables
    Public ReadOnly Property TableJoins As New TableJoinCollection Implements ISelectRequest.TableJoins
    Public ReadOnly Property WhereExpressions As New List(Of ISqlExpression) Implements ISelectRequest.WhereExpressions

    Public ReadOnly Property Parameters As ParameterItemCollection Implements ISelectRequest.Parameters
      Get
        Return _Parameters
      End Get
    End Property

    ''' <summary>
    ''' The same collection as Parameters.
    ''' </summary>
    Public ReadOnly Property QueryParameters As ParameterItemCollection Implements ISelectRequest.QueryParameters
      Get
        Return _Parameters
      End Get
    End Property

    Public ReadOnly Property SelectExpressions As New List(Of ISqlExpression) Implements ISelectRequest.SelectExpressions
    Public ReadOnly Property OrderByColumns As New OrderByColumnCollection Implements ISelectRequest.OrderByColumns
    Public Property Distinct As Boolean Implements ISelectRequest.Distinct
    Public Property MaxRows As Integer Implements ISelectRequest.MaxRows

    Public Overridable ReadOnly Property SQL As String Implements IBaseRequest.SQL
      Get
        Dim columns As New List(Of ISelectedColumn)
        Dim items As New List(Of String)
        For Each table As ISelectTable In Tables
          If table.ResultColumns.SelectAllColumns Then items.Add(table.Alias & ".*")
          columns.AddRange(table.ResultColumns)
        Next
        columns = columns.OrderBy(Function(c) If(c.Ordinal < 0, Integer.MaxValue, c.Ordinal)).ToList()
        items.AddRange(columns.Select(Function(c) ItemSql(c)))
        Dim aggregates As List(Of ISqlExpression) = Tables.SelectMany(Function(t) t.AggregateExpressions).ToList()
        items.AddRange(aggregates.Concat(SelectExpressions).Select(Function(e) ItemSql(e)))

        Dim text As New StringBuilder("SELECT ")
        If Distinct Then text.Append("DISTINCT ")
        If MaxRows > 0 Then text.Append("TOP " & MaxRows & " ")
        text.Append(If(items.Count = 0, "*", String.Join(", ", items)))
        text.Append(FromClause())
        text.Append(WhereClause())
        If aggregates.Count > 0 AndAlso columns.Count > 0 Then text.Append(" GROUP BY " & String.Join(", ", columns.Select(Function(c) c.ToSql())))
        Dim orderBy As List(Of OrderByColumn) = OrderByColumns.Concat(Tables.SelectMany(Function(t) t.OrderByColumns)).ToList()
        If orderBy.Count > 0 Then
          text.Append(" ORDER BY " & String.Join(", ", orderBy.Select(Function(o) ColumnSql(o.TableName, o.ColumnName) & If(o.Ascending, "", " DESC"))))
        End If
        Return text.ToString()
      End Get
    End Property

    ''' <summary>
    ''' An item of the select list, named by its alias when it has one.
    ''' </summary>
    Private Shared Function ItemSql(expression As ISqlExpression) As String
      Dim column As ISelectedColumn = TryCast(expression, ISelectedColumn)
      If String.IsNullOrEmpty(expression.Alias) OrElse (column IsNot Nothing AndAlso String.Equals(column.ColumnName, expression.Alias, StringComparison.OrdinalIgnoreCase)) Then
        Return expression.ToSql()
      End If
      Return expression.ToSql() & " AS [" & expression.Alias & "]"
    End Function

    Public Overridable Function GetParameterValues() As Dictionary(Of String, Object) Implements IBaseRequest.GetParameterValues
      Dim values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
      AddValues(values, _Parameters)
      For Each expression As ISqlExpression In WhereExpressions
        Dim isIn As IsInExpression = TryCast(expression, IsInExpression)
        If isIn IsNot Nothing Then
          For Each subSelect As SubSelectExpression In isIn.Items.OfType(Of SubSelectExpression)()
            For Each value As KeyValuePair(Of String, Object) In subSelect.Request.GetParameterValues()
              values(value.Key) = value.Value
            Next
          Next
        End If
      Next
      Return values
    End Function

    Protected Shared Sub AddValues(values As Dictionary(Of String, Object), parameters As ParameterItemCollection)
      For Each item As ParameterItem In parameters
        If item.QueryOperator <> QueryOperatorType.IsNull OrElse String.IsNullOrEmpty(item.ColumnName) Then
          values(item.ParameterName.TrimStart("@"c)) = item.BoundValue
        End If
      Next
    End Sub

    ''' <summary>
    ''' The table a request names by alias or by table name, or Nothing.
    ''' </summary>
    Protected Function FindTable(nameOrAlias As String, tables As IList(Of ISelectTable)) As ISelectTable
      Return If(tables.FirstOrDefault(Function(t) String.Equals(t.Alias, nameOrAlias, StringComparison.OrdinalIgnoreCase)),
                tables.FirstOrDefault(Function(t) String.Equals(t.TableName, nameOrAlias, StringComparison.OrdinalIgnoreCase)))
    End Function

    ''' <summary>
    ''' A column qualified by its table's alias, e.g. ("APP_CODE", "CODE") gives APP_CODE.CODE.
    ''' </summary>
    Protected Overridable Function ColumnSql(tableRef As String, columnName As String) As String
      If String.IsNullOrEmpty(tableRef) Then Return columnName
      Dim table As ISelectTable = FindTable(tableRef, Tables)
      Return If(table Is Nothing, tableRef, table.Alias) & "." & columnName
    End Function

    Protected Shared Function TableSql(table As ISelectTable) As String
      If String.Equals(table.Alias, table.TableName, StringComparison.OrdinalIgnoreCase) Then Return table.TableName
      Return table.TableName & " " & table.Alias
    End Function

    ''' <summary>
    ''' FROM with each table joined to the ones before it: INNER or OUTER JOIN on the conditions of
    ''' its table joins, CROSS JOIN when none links it. A table named only by a join is added.
    ''' </summary>
    Protected Function FromClause() As String
      Dim all As New List(Of ISelectTable)(Tables)
      For Each join As ITableJoin In TableJoins
        For Each ref As String In {join.LeftTable, join.RightTable}
          If FindTable(ref, all) Is Nothing Then all.Add(New SelectTable(ref))
        Next
      Next
      If all.Count = 0 Then Return String.Empty

      Dim sql As New StringBuilder(" FROM " & TableSql(all(0)))
      Dim placed As New List(Of ISelectTable) From {all(0)}
      For Each table As ISelectTable In all.Skip(1)
        Dim current As ISelectTable = table
        Dim links = TableJoins.Where(Function(j) (FindTable(j.LeftTable, all) Is current AndAlso placed.Contains(FindTable(j.RightTable, all))) OrElse
                                                 (FindTable(j.RightTable, all) Is current AndAlso placed.Contains(FindTable(j.LeftTable, all)))).ToList()
        Dim conditions As New List(Of String)
        For Each join As ITableJoin In links
          Dim left As String = FindTable(join.LeftTable, all).Alias
          Dim right As String = FindTable(join.RightTable, all).Alias
          For Each column As ColumnJoin In join.ColumnJoins
            conditions.Add(ParameterItem.Compare(left & "." & column.LeftColumn, column.QueryOperator, right & "." & column.RightColumn))
          Next
        Next
        If conditions.Count = 0 Then
          sql.Append(" CROSS JOIN " & TableSql(current))
        Else
          Dim outer As ITableJoin = links.FirstOrDefault(Function(j) j.JoinType = JoinType.LeftOuterJoin)
          Dim kind As String = "INNER JOIN "
          If outer IsNot Nothing Then kind = If(FindTable(outer.RightTable, all) Is current, "LEFT OUTER JOIN ", "RIGHT OUTER JOIN ")
          sql.Append(" " & kind & TableSql(current) & " ON " & String.Join(" AND ", conditions))
        End If
        placed.Add(current)
      Next
      Return sql.ToString()
    End Function

    ''' <summary>
    ''' WHERE from the parameters that name a column, each joined to the one before by its
    ''' conjunction and grouped by its parentheses, then the where expressions joined by AND.
    ''' </summary>
    Protected Function WhereClause() As String
      Dim conditions As New StringBuilder
      For Each item As ParameterItem In _Parameters
        If String.IsNullOrEmpty(item.ColumnName) Then Continue For
        If conditions.Length > 0 Then conditions.Append(If(item.ConjunctionType = ConjunctionType.Or, " OR ", " AND "))
        If item.ParentheseOpen Then conditions.Append("(")
        conditions.Append(item.ConditionSql(ColumnSql(item.TableName, item.ColumnName)))
        If item.ParentheseClose Then conditions.Append(")")
      Next
      Dim parts As New List(Of String)
      If conditions.Length > 0 Then parts.Add(If(WhereExpressions.Count > 0, "(" & conditions.ToString() & ")", conditions.ToString()))
      parts.AddRange(WhereExpressions.Select(Function(e) e.ToSql()))
      Return If(parts.Count = 0, String.Empty, " WHERE " & String.Join(" AND ", parts))
    End Function
  End Class
End Namespace

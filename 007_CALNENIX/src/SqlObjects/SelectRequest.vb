Imports System.Text

Namespace SqlObjects
  ''' <summary>
  ''' SELECT [DISTINCT] [TOP n] of the tables' result columns, aggregates and select expressions,
  ''' grouped by the plain columns when an aggregate is present, then ORDER BY.
  ''' </summary>
  <Serializable()>
  Public Class SelectRequest
    Inherits TableRequest
    Implements ISelectRequest

    Public Sub New(Optional name As String = "SelectRequest")
      MyBase.New(name)
    End Sub

    Public ReadOnly Property SelectExpressions As New List(Of ISqlExpression) Implements ISelectRequest.SelectExpressions
    Public ReadOnly Property OrderByColumns As New OrderByColumnCollection Implements ISelectRequest.OrderByColumns
    Public Property Distinct As Boolean Implements ISelectRequest.Distinct
    Public Property MaxRows As Integer Implements ISelectRequest.MaxRows

    Public Overrides ReadOnly Property SQL As String
      Get
        Dim columns As New List(Of ISelectedColumn)
        Dim items As New List(Of String)
        For Each table As ISelectTable In Tables
          If table.ResultColumns.SelectAllColumns Then items.Add(table.Alias & ".*")
          columns.AddRange(table.ResultColumns)
        Next
        Dim plain As List(Of String) = columns.OrderBy(Function(c) If(c.Ordinal < 0, Integer.MaxValue, c.Ordinal)).Select(Function(c) c.ToSql()).ToList()
        Dim aliased As List(Of String) = columns.OrderBy(Function(c) If(c.Ordinal < 0, Integer.MaxValue, c.Ordinal)).Select(Function(c) ItemSql(c)).ToList()
        items.AddRange(aliased)
        Dim aggregates As List(Of ISqlExpression) = Tables.SelectMany(Function(t) t.AggregateExpressions).ToList()
        items.AddRange(aggregates.Concat(SelectExpressions).Select(Function(e) ItemSql(e)))

        Dim text As New StringBuilder("SELECT ")
        If Distinct Then text.Append("DISTINCT ")
        If MaxRows > 0 Then text.Append("TOP " & MaxRows & " ")
        text.Append(If(items.Count = 0, "*", String.Join(", ", items)))
        text.Append(FromClause())
        text.Append(WhereClause())
        If aggregates.Count > 0 AndAlso plain.Count > 0 Then text.Append(" GROUP BY " & String.Join(", ", plain))
        If OrderByColumns.Count > 0 Then
          text.Append(" ORDER BY " & String.Join(", ", OrderByColumns.Select(Function(o) ColumnSql(o.TableName, o.ColumnName) & If(o.Ascending, "", " DESC"))))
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
  End Class
End Namespace

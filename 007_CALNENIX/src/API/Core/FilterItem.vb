' Represents one condition of a Filter and renders it as SQL. An item holds a value property, an
' operator and a value; when built from a bare expression, it holds no property and keeps the
' expression text as its value. SQLClause writes the column name, optionally qualified with its
' table, and appends text chosen by the operator.
Imports System.Text
Imports System.Runtime.Serialization.Formatters

Namespace API.Core

<Serializable()> _
Public Class FilterItem
  Implements IFilterItem

  Private _PropertyInfo As IValuePropertyInfo
  Private _Operator As Enumerations.QueryOperatorEnum
  Private _Value As String


#Region "Constructor"

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal [Property] As IValuePropertyInfo, ByVal Value As String)
    MyBase.New()
    _PropertyInfo = [Property]
    _Value = Value
    ' Operator defaults to Equal when none is given.
    _Operator = Enumerations.QueryOperatorEnum.Equal
  End Sub

  Public Sub New(ByVal [Property] As IValuePropertyInfo, ByVal [Operator] As Enumerations.QueryOperatorEnum, ByVal Value As String)
    MyBase.New()
    _PropertyInfo = [Property]
    _Value = Value
    _Operator = [Operator]
  End Sub

  Public Sub New(ByVal Expression As String)
    MyBase.New()
    ' With no property, SQLClause emits the expression as it stands, wrapped in parentheses.
    _PropertyInfo = Nothing
    _Value = Expression
  End Sub

#End Region

#Region "Properties & Methods"

  'The property which is used in this FilterItem
  Public Property [Property]() As IValuePropertyInfo Implements IFilterItem.Property
    Get
      Return _PropertyInfo
    End Get
    Set(ByVal Value As IValuePropertyInfo)
      _PropertyInfo = Value
    End Set
  End Property

  Public Property [Operator]() As Enumerations.QueryOperatorEnum Implements IFilterItem.Operator
    Get
      Return _Operator
    End Get
    Set(ByVal Value As Enumerations.QueryOperatorEnum)
      _Operator = Value
    End Set
  End Property

  'The value which is used for the Lookup of the PropertyInfo object
  Public Property Value() As String Implements IFilterItem.Value
    Get
      Return _Value
    End Get
    Set(ByVal Value As String)
      _Value = Value
    End Set
  End Property

  Public Function SQLClause(Optional ByVal IncludeTableName As Boolean = False) As String Implements IFilterItem.SQLClause
    Dim SQL As StringBuilder = New StringBuilder

    If _PropertyInfo Is Nothing Then
      ' In VB, Nothing compares equal to "", so an empty or Nothing expression renders as an empty
      ' string.
      If _Value <> "" Then
        SQL.Append("(")
        SQL.Append(_Value)
        SQL.Append(")")
      End If
    Else

      With SQL
        If IncludeTableName Then
          ' The qualified form is TABLE.COLUMN, using the table name of the property's own schema.
          .Append(String.Format("{0}.{1}", _PropertyInfo.Schema.TableName, _PropertyInfo.ColumnName))
        Else
          .Append(_PropertyInfo.ColumnName)
        End If


          Select Case _Operator
            Case Enumerations.QueryOperatorEnum.Equal
              .Append("=")
              ' The six comparison operators are written with no space on either side, and the
              ' value is taken as formatted by the property's QuotedValue.
              .Append(_PropertyInfo.QuotedValue(Value))
            Case Enumerations.QueryOperatorEnum.NotEqual
              .Append("<>")
              .Append(_PropertyInfo.QuotedValue(Value))
            Case Enumerations.QueryOperatorEnum.LessThan
              .Append("<")
              .Append(_PropertyInfo.QuotedValue(Value))
            Case Enumerations.QueryOperatorEnum.LessThanOrEqual
              .Append("<=")
              .Append(_PropertyInfo.QuotedValue(Value))
            Case Enumerations.QueryOperatorEnum.GreaterThan
              .Append(">")
              .Append(_PropertyInfo.QuotedValue(Value))
          Case Enumerations.QueryOperatorEnum.GreaterThanOrEqual
              .Append(">=")
              .Append(_PropertyInfo.QuotedValue(Value))
          Case Enumerations.QueryOperatorEnum.Contains
            .Append(" Like '%")
            ' Pattern operators double each single quote and add the wildcards themselves.
            ' Contains with it's gives Like '%it''s%'. BeginsWith puts % only at the end, EndsWith
            ' only at the start, and Like adds none.
            .Append(Value.Replace("'", "''"))
            .Append("%'")
          Case Enumerations.QueryOperatorEnum.BeginsWith
            .Append(" Like '")
            .Append(Value.Replace("'", "''"))
            .Append("%'")
        Case Enumerations.QueryOperatorEnum.EndsWith
              .Append(" Like '%")
              .Append(Value.Replace("'", "''"))
            .Append("'")
            Case Enumerations.QueryOperatorEnum.[Like]
              .Append(" Like '")
              .Append(Value.Replace("'", "''"))
              .Append("'")
            Case Enumerations.QueryOperatorEnum.Null
              ' Null and NotNull ignore Value entirely.
              .Append(" Is Null")
            Case Enumerations.QueryOperatorEnum.NotNull
              .Append(" Is Not Null")
            Case Enumerations.QueryOperatorEnum.Between
              .Append(" Between ")
              ' Between and In insert Value unchanged, so the caller supplies the complete text,
              ' such as "1 and 10" for Between or "1,2,3" for In.
              .Append(Value)
          Case Enumerations.QueryOperatorEnum.In
            .Append(" In (")
            .Append(Value)
            .Append(")")
          End Select
      End With

    End If

    Return SQL.ToString

  End Function

  Protected Sub Dispose()
    _PropertyInfo = Nothing
    ' Assigning Nothing to an enum sets it to its zero value.
    _Operator = Nothing
    _Value = Nothing
  End Sub

#End Region

#Region "IDisposable"

  Private Sub IDisposable_Dispose() Implements IDisposable.Dispose
    Me.Dispose()
  End Sub

#End Region

End Class

End Namespace

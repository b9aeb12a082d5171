' Holds one parameter of a request: the table and column it tests, its placeholder name and value,
' and how its condition is built and joined. ConditionSql passes the column reference, the
' operator and the placeholder to the shared Compare, which SelectRequest also uses for join
' conditions. BoundValue supplies the value bound to the placeholder. Compare and BoundValue must
' agree on operators: StartsWith renders as LIKE, and the % that makes it a prefix match comes
' only from BoundValue.
Namespace SqlObjects
  ''' <summary>
  ''' A WHERE condition with its value, e.g. ("ORDER_DETAIL", "ORG_ID", "ORG_ID", "ORG1") gives
  ''' ORDER_DETAIL.ORG_ID = @ORG_ID. ConjunctionType joins it to the condition before it;
  ''' ParentheseOpen and ParentheseClose group conditions.
  ''' </summary>
  <Serializable()>
  Public Class ParameterItem
    Implements IParameterItem

    ''' <summary>
    ''' ParameterItemCollection.Add passes only the first six arguments. Items built there join with
    ''' AND and open no parentheses unless those properties are set afterwards.
    ''' </summary>
    Public Sub New(tableName As String, columnName As String, parameterName As String,
                   Optional value As Object = Nothing,
                   Optional direction As ParameterDirection = ParameterDirection.Input,
                   Optional queryOperator As QueryOperatorType = QueryOperatorType.Equal,
                   Optional conjunctionType As ConjunctionType = ConjunctionType.And,
                   Optional parentheseOpen As Boolean = False,
                   Optional parentheseClose As Boolean = False)
      Me.TableName = tableName
      Me.ColumnName = columnName
      Me.ParameterName = parameterName
      Me.ParameterValue = value
      Me.Direction = direction
      Me.QueryOperator = queryOperator
      Me.ConjunctionType = conjunctionType
      Me.ParentheseOpen = parentheseOpen
      Me.ParentheseClose = parentheseClose
    End Sub

    Public Property TableName As String Implements IParameterItem.TableName
    Public Property ColumnName As String Implements IParameterItem.ColumnName
    Public Property ParameterName As String Implements IRequestParameter.ParameterName
    Public Property ParameterValue As Object Implements IRequestParameter.ParameterValue
    Public Property Direction As ParameterDirection Implements IParameterItem.Direction
    Public Property QueryOperator As QueryOperatorType Implements IParameterItem.QueryOperator
    Public Property ConjunctionType As ConjunctionType Implements IParameterItem.ConjunctionType
    Public Property ParentheseOpen As Boolean Implements IParameterItem.ParentheseOpen
    Public Property ParentheseClose As Boolean Implements IParameterItem.ParentheseClose

    Public Function ConstructParameterExpression() As ISqlExpression Implements IParameterItem.ConstructParameterExpression
      ' Builds a new expression on each call that carries only the name. The value stays on this
      ' item.
      Return New ParameterExpression(ParameterName)
    End Function

    ''' <summary>
    ''' The condition in SQL for the given column reference, e.g. "T.COL &gt;= @P".
    ''' </summary>
    Friend Function ConditionSql(column As String) As String
      Return Compare(column, QueryOperator, ConstructParameterExpression().ToSql())
    End Function

    ''' <summary>
    ''' left compared with right by the operator; IsNull tests left alone.
    ''' </summary>
    Friend Shared Function Compare(left As String, queryOperator As QueryOperatorType, right As String) As String
      ' Alias names of an operator share its value, so each Case also covers every alias. E.g.
      ' QueryOperatorType.Is is IsNull.
      Select Case queryOperator
        Case QueryOperatorType.NotEqual : Return left & " <> " & right
        Case QueryOperatorType.GreaterThan : Return left & " > " & right
        Case QueryOperatorType.GreaterThanOrEqual : Return left & " >= " & right
        Case QueryOperatorType.LessThan : Return left & " < " & right
        Case QueryOperatorType.LessThanOrEqual : Return left & " <= " & right
        ' Like leaves any wildcards to the value itself. StartsWith gets its trailing % from
        ' BoundValue, not here.
        Case QueryOperatorType.Like, QueryOperatorType.StartsWith : Return left & " LIKE " & right
        ' right is dropped, so the placeholder never appears in this condition.
        Case QueryOperatorType.IsNull : Return left & " IS NULL"
        ' E.g. left T.FLAGS and right @F give (T.FLAGS & @F) <> 0, which is true when any bit of
        ' the value is set in the column.
        Case QueryOperatorType.BitAnd : Return "(" & left & " & " & right & ") <> 0"
        ' Equal and any value not listed above fall through to =.
        Case Else : Return left & " = " & right
      End Select
    End Function

    ''' <summary>
    ''' The value the placeholder takes: StartsWith appends %; IsNull sends none.
    ''' </summary>
    Friend ReadOnly Property BoundValue As Object
      Get
        ' E.g. "ABC" binds "ABC%". A missing value binds "%" alone, which LIKE matches against
        ' every non-null string.
        If QueryOperator = QueryOperatorType.StartsWith Then Return CStr(ParameterValue) & "%"
        Return ParameterValue
      End Get
    End Property
  End Class
End Namespace

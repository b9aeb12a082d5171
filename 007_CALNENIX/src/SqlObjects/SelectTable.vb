' Describes one table of a select: its name, its optional alias, and the columns, aggregates and
' ordering taken from it.
Namespace SqlObjects
  ''' <summary>
  ''' A table of a request with the columns selected from it.
  ''' </summary>
  <Serializable()>
  Public Class SelectTable
    Implements ISelectTable

    ''' <summary>
    ''' Stores the alias as set. When it is empty or Nothing, Alias falls back to TableName.
    ''' </summary>
    Private _Alias As String

    Public Sub New(tableName As String, Optional [alias] As String = Nothing)
      Me.TableName = tableName
      _Alias = [alias]
      ' The column collection is created with this table and is never replaced.
      ResultColumns = New SelectedColumnCollection(Me)
    End Sub

    Public Property TableName As String Implements ISelectTable.TableName

    Public Property [Alias] As String Implements ISelectTable.Alias
      Get
        ' E.g. SelectTable("APP_CODE") has Alias APP_CODE. Setting Alias to "" afterwards restores
        ' that fallback.
        Return If(String.IsNullOrEmpty(_Alias), TableName, _Alias)
      End Get
      Set(value As String)
        _Alias = value
      End Set
    End Property

    Public ReadOnly Property ResultColumns As SelectedColumnCollection Implements ISelectTable.ResultColumns
    Public ReadOnly Property AggregateExpressions As New List(Of ISqlExpression) Implements ISelectTable.AggregateExpressions
    Public ReadOnly Property OrderByColumns As New OrderByColumnCollection Implements ISelectTable.OrderByColumns
  End Class
End Namespace

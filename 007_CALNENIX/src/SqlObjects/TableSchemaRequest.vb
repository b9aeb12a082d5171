' Serves as both the query and its own request: it selects a table with a filter that is never
' true, so the result carries the columns but no rows, under the table's name.
Namespace SqlObjects
  ''' <summary>
  ''' Reads the shape of a table (its columns, no rows) into a result table named after it.
  ''' </summary>
  <Serializable()>
  Public Class TableSchemaRequest
    Implements IQueryRequest, IBaseRequest

    Public Sub New(tableName As String)
      Name = tableName
    End Sub

    Public Property Name As String Implements IBaseRequest.Name

    Public ReadOnly Property SQL As String Implements IBaseRequest.SQL
      Get
        ' WHERE 1 = 2 is false for every row, so only the column layout comes back. Name is placed
        ' into the text exactly as given.
        Return "SELECT * FROM " & Name & " WHERE 1 = 2"
      End Get
    End Property

    ''' <summary>
    ''' The text has no placeholders, so no values are sent.
    ''' </summary>
    Public Function GetParameterValues() As Dictionary(Of String, Object) Implements IBaseRequest.GetParameterValues
      Return New Dictionary(Of String, Object)
    End Function

    Public ReadOnly Property Request As IBaseRequest Implements IQueryRequest.Request
      Get
        Return Me
      End Get
    End Property

    Public ReadOnly Property Parameters As IRequestParameters Implements IQueryRequest.Parameters
      Get
        ' Parameters is Nothing, not an empty set, so callers reading it get Nothing.
        Return Nothing
      End Get
    End Property

    Public ReadOnly Property ResultTableName As String Implements IQueryRequest.ResultTableName
      Get
        Return Name
      End Get
    End Property
  End Class
End Namespace

' Holds a request together with optional execution values and a result table name, all set once at
' construction. Nothing for either optional argument is stored as given and not replaced by a
' default.
Namespace SqlObjects
  ''' <summary>
  ''' A request to execute with the values given at execution.
  ''' </summary>
  <Serializable()>
  Public Class QueryRequest
    Implements IQueryRequest

    Public Sub New(request As IBaseRequest, Optional parameters As IRequestParameters = Nothing, Optional resultTableName As String = Nothing)
      Me.Request = request
      Me.Parameters = parameters
      Me.ResultTableName = resultTableName
    End Sub

    Public ReadOnly Property Request As IBaseRequest Implements IQueryRequest.Request
    Public ReadOnly Property Parameters As IRequestParameters Implements IQueryRequest.Parameters
    Public ReadOnly Property ResultTableName As String Implements IQueryRequest.ResultTableName
  End Class
End Namespace

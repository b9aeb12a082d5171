Namespace SqlObjects
  Public Interface IQueryRequest
    ReadOnly Property Request As IBaseRequest
    ''' <summary>
    ''' Values that replace or add to the request's own parameter values; may be Nothing.
    ''' </summary>
    ReadOnly Property Parameters As IRequestParameters
    ''' <summary>
    ''' The name of the result table; the request's Name when empty.
    ''' </summary>
    ReadOnly Property ResultTableName As String
  End Interface
End Namespace

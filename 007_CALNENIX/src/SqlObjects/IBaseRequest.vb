Namespace SqlObjects
  ''' <summary>
  ''' A request the server executes: its SQL (SQL Server's dialect) with the values of its @
  ''' parameters. The result table takes the request's Name.
  ''' </summary>
  Public Interface IBaseRequest
    Property Name As String
    ReadOnly Property SQL As String
    ''' <summary>
    ''' The values of the parameters the SQL refers to, by name without the @.
    ''' </summary>
    Function GetParameterValues() As Dictionary(Of String, Object)
  End Interface
End Namespace

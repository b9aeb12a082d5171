Namespace Interfaces
  ''' <summary>
  ''' The answer to a request set; Unpack gives its tables as a DataSet.
  ''' </summary>
  Public Interface IResultSet
    Function Unpack() As DataSet
  End Interface
End Namespace

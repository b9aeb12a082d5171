Namespace SqlObjects
  ''' <summary>
  ''' The outcome of one query request. On failure Success is False and ValidationMessages hold
  ''' the server's messages.
  ''' </summary>
  Public Interface IQueryResult
    Inherits IDisposable
    ReadOnly Property Success As Boolean
    ReadOnly Property DataSet As DataSet
    ReadOnly Property ValidationMessages As List(Of String)
    ''' <summary>
    ''' The messages as one text for the user; empty on success.
    ''' </summary>
    ReadOnly Property UserFriendErrorMessage As String
    ReadOnly Property RowsAffected As Integer
    Function Unpack() As DataSet
  End Interface
End Namespace

Namespace Server.BusinessMessages.DataAccess
  ''' <summary>
  ''' Asks for the next free number of a table's key column.
  ''' </summary>
  <Serializable()>
  Public Class GetNextNumberRequest
    Implements CALNENIX.Messaging.IMessage

    Public Property TableName As String
    Public Property ColumnName As String
  End Class
End Namespace

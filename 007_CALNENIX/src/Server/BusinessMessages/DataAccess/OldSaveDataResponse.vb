Namespace Server.BusinessMessages.DataAccess
  ''' <summary>
  ''' Result holds one table with a row per request: Name, Success, Message and RowsAffected.
  ''' </summary>
  <Serializable()>
  Public Class OldSaveDataResponse
    Inherits OldGetDataResponse
  End Class
End Namespace

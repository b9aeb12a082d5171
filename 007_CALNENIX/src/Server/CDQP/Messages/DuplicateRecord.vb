Namespace Server.CDQP.Messages
  ''' <summary>
  ''' A customer the duplicate matching found, with its score and record type.
  ''' </summary>
  <Serializable()>
  Public Class DuplicateRecord
    Public Property MasterCustomerId As String
    Public Property SubCustomerId As String
    Public Property MatchScore As String
    Public Property MatchRecordType As String
  End Class
End Namespace

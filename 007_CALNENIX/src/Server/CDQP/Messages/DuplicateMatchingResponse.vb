' The list is created empty and is read-only, so callers add records to it rather than replace it.
Namespace Server.CDQP.Messages
  <Serializable()>
  Public Class DuplicateMatchingResponse
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public ReadOnly Property DuplicateRecords As New List(Of DuplicateRecord)
  End Class
End Namespace

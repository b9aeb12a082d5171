Namespace Server.BusinessMessages.DataAccess
  ''' <summary>
  ''' Asks for the results of a request set; each request's rows come back in a table named as the
  ''' request.
  ''' </summary>
  <Serializable()>
  Public Class OldGetDataRequest
    Implements CALNENIX.Messaging.IMessage

    Public Property Request As CALNENIX.Interfaces.IRequestSet
  End Class
End Namespace

Namespace API.Core

  ''' <summary>
  ''' The broadcast messages a receive request returns.
  ''' </summary>
  <Serializable>
  Public Class BroadcastMessages
    Inherits List(Of BroadcastMessage)
  End Class

End Namespace

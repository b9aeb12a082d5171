' Stand-in for CyberSource.Clients.SignException of the CyberSource client (the request could not
' be signed), with only the members the CyberSource handler reads; written from that handler.
Namespace CyberSource.Clients
  Public Class SignException
    Inherits Exception

    Public Sub New(errorCode As Integer, message As String)
      MyBase.New(message)
      Me.ErrorCode = errorCode
    End Sub

    Public ReadOnly Property ErrorCode As Integer
  End Class
End Namespace

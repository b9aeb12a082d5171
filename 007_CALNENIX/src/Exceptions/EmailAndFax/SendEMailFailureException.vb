Imports System.Runtime.Serialization

Namespace Exceptions.EmailAndFax

  ''' <summary>
  ''' The email server did not send the message; the message says why.
  ''' </summary>
  <Serializable()>
  Public Class SendEMailFailureException
    Inherits CalnenixException

    Public Sub New(ByVal Message As String)
      MyBase.New(Message)
    End Sub

    Protected Sub New(ByVal Info As SerializationInfo, ByVal Context As StreamingContext)
      MyBase.New(Info, Context)
    End Sub

  End Class

End Namespace

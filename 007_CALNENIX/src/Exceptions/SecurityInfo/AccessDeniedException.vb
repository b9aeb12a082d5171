Imports System.Runtime.Serialization

Namespace Exceptions.SecurityInfo

  ''' <summary>
  ''' The current user lacks the permission the action needs.
  ''' </summary>
  <Serializable()>
  Public Class AccessDeniedException
    Inherits CalnenixException

    Public Sub New(ByVal Message As String)
      MyBase.New(Message)
    End Sub

    Protected Sub New(ByVal Info As SerializationInfo, ByVal Context As StreamingContext)
      MyBase.New(Info, Context)
    End Sub

  End Class

End Namespace

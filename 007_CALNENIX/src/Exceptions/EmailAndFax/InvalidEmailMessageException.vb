' Exception with a fixed message for an email request that failed validation; its severity stays
' the default Error.
Imports System.Runtime.Serialization

Namespace Exceptions.EmailAndFax

  ''' <summary>
  ''' The email request failed its own validation.
  ''' </summary>
  <Serializable()>
  Public Class InvalidEmailMessageException
    Inherits CalnenixException

    Public Sub New()
      MyBase.New("The email request failed its own validation.")
    End Sub

    ''' <summary>
    ''' Chains to the base so the stored severity comes back.
    ''' </summary>
    Protected Sub New(ByVal Info As SerializationInfo, ByVal Context As StreamingContext)
      MyBase.New(Info, Context)
    End Sub

  End Class

End Namespace

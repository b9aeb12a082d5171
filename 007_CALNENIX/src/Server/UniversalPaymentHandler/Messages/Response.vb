Namespace Server.UniversalPaymentHandler.Messages
  ''' <summary>
  ''' The payment server's answer to a payment request: the outcome reported by the gateway
  ''' handler. TransactionStatus is SUCCESS, FAILED or ERROR; AuthorizationLog holds the handler's
  ''' log or, when the request did not pass validation, the list of what is missing.
  ''' </summary>
  <Serializable()>
  Public Class Response
    Implements Messaging.IMessage

    Private _AdditionalResponses As Dictionary(Of String, String)

    Public Property AuthorizationCode As String
    Public Property AuthorizationLog As String
    Public Property AuthorizationTime As Date
    Public Property AuthorizationTimeTaken As String
    Public Property AVSResponseCode As String
    Public Property CVVResponseCode As String
    Public Property ZIPResponseCode As String
    Public Property ProcessorReconciliationID As String
    Public Property ResponseCode As String
    Public Property ResponseMessage As String
    Public Property TransactionReference As String
    Public Property TransactionStatus As String
    Public Property RequestToken As String
    Public Property ProcessorResponseCode As String
    Public Property ProcessorResponseMessage As String

    ''' <summary>
    ''' Keeps a copy of the handler's extra named results (Nothing keeps none).
    ''' </summary>
    Public Sub SetAdditionalResponses(responses As IDictionary(Of String, String))
      If responses Is Nothing Then
        _AdditionalResponses = Nothing
      Else
        _AdditionalResponses = New Dictionary(Of String, String)(responses)
      End If
    End Sub

    ''' <summary>
    ''' The extra result of that name, or Nothing when the handler gave none.
    ''' </summary>
    Public Function GetAdditionalResponse(name As String) As String
      Dim value As String = Nothing
      If _AdditionalResponses IsNot Nothing AndAlso name IsNot Nothing Then _AdditionalResponses.TryGetValue(name, value)
      Return value
    End Function
  End Class
End Namespace

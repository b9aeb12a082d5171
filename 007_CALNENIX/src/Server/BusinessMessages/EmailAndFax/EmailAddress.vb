' Pairs an address with its display name; SendEmailRequest.Validate requires its From address to
' be non-empty.
Namespace Server.BusinessMessages.EmailAndFax
  <Serializable()>
  Public Class EmailAddress
    Public Property Address As String
    Public Property DisplayName As String

    Public Sub New()
    End Sub

    Public Sub New(address As String, displayName As String)
      Me.Address = address
      Me.DisplayName = displayName
    End Sub
  End Class
End Namespace

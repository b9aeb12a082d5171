' Extends PaymentRequest with the bank account, check and identity fields of an electronic check
' debit; the constructor fixes TransactionType to ECHECK.
Namespace Server.UniversalPaymentHandler.Messages
  ''' <summary>
  ''' Debits a bank account by electronic check.
  ''' </summary>
  <Serializable()>
  Public Class eCheckAuthorizationRequest
    Inherits PaymentRequest

    Public Sub New()
      MyBase.New("ECHECK")
    End Sub

    Public Property RoutingNumber As String = String.Empty
    Public Property AccountNumber As String = String.Empty
    Public Property AccountType As String = String.Empty
    Public Property CheckNumber As String = String.Empty
    Public Property CheckType As String = String.Empty
    Public Property DriverLicenseNumber As String = String.Empty
    Public Property DriverLicenseStateCode As String = String.Empty
    Public Property SSN As String = String.Empty
    ''' <summary>
    ''' BirthDate has no initializer, so it stays Date.MinValue unless set, while the string fields
    ''' start empty.
    ''' </summary>
    Public Property BirthDate As Date
  End Class
End Namespace

Namespace Server.UniversalPaymentHandler.Messages
  ''' <summary>
  ''' Adds or changes a recurring billing profile.
  ''' </summary>
  <Serializable()>
  Public Class RecurringBillingRequest
    Inherits PaymentRequest

    Public Sub New()
      MyBase.New("RECURRING-BILLING")
    End Sub

    ''' <summary>Profile action; "A" adds a profile.</summary>
    Public Property Action As String = String.Empty
    Public Property ProfileName As String = String.Empty
    Public Property InstallmentBeginDate As Date
    Public Property PayPeriod As String = String.Empty
    Public Property Term As Integer
    Public Property OptinalTransaction As String = String.Empty
    Public Property OptinalTransactionAmount As Decimal
    Public Property OriginalTransactionReference As String = String.Empty
  End Class
End Namespace

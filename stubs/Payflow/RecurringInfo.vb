' Stand-in for PayPal.Payments.DataObjects.RecurringInfo of the Payflow SDK, with only the members the VeriSign handler uses;
' written from that handler.
Namespace PayPal.Payments.DataObjects
  ''' <summary>A recurring billing profile; Start is MMddyyyy.</summary>
  Public Class RecurringInfo
    Public Property ProfileName As String
    Public Property Start As String
    Public Property PayPeriod As String
    Public Property Term As Long
    Public Property OptionalTrx As String
    Public Property OptionalTrxAmt As Currency
  End Class
End Namespace

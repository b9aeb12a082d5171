Namespace API.CreditCardInfo
  ''' <summary>
  ''' The members that the CreditCardMerchantOld classes implement.
  ''' </summary>
  Public Interface ICreditCardMerchantOld
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace

' Declares a fundraising product setup as a business object. It holds the product and
' matching-gift product ids, a recurring-gift flag, and default acknowledgement letters,
' salutation and signer, each held as a code.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProduct classes implement.
  ''' </summary>
  Public Interface IFundRaisingProduct
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property MatchingGiftProductId() As Long
    Property AllowRecurringGiftFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Both lookups return IProduct, one named for ProductId and one for MatchingGiftProductId.
    ''' </summary>
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property MatchingGiftProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ''' <summary>
    ''' Every default setting below comes in a pair: a settable ICode and a settable string with the
    ''' same name plus String.
    ''' </summary>
    Property DefaultSoftCreditAckStandardLetterId() As CALNENIX.API.Core.ICode
    Property DefaultSoftCreditAckStandardLetterIdString() As String
    Property DefaultHardCreditAckStandardLetterId() As CALNENIX.API.Core.ICode
    Property DefaultHardCreditAckStandardLetterIdString() As String
    Property DefaultSalutationCode() As CALNENIX.API.Core.ICode
    Property DefaultSalutationCodeString() As String
    Property DefaultAckLetterSignorCode() As CALNENIX.API.Core.ICode
    Property DefaultAckLetterSignorCodeString() As String
    Property TributeDonationContactAcknowledgementLetterId() As CALNENIX.API.Core.ICode
    Property TributeDonationContactAcknowledgementLetterIdString() As String
  End Interface
End Namespace

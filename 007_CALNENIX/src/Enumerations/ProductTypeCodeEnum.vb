Namespace Enumerations
  ''' <summary>
  ''' Fundraising product type codes; the member name is the stored code.
  ''' </summary>
  Public Enum ProductTypeCodeEnum
    PLEDGE
    CASH
    INKIND
    ASSET
    STOCK
    PLANNEDGIVING
    MEMO
    MATCHING_GIFT
  End Enum
End Namespace

' Stand-in for the enumerations of the Vantiv (Litle) online SDK (Litle.Sdk), with only the
' members the Vantiv handler names; written from that handler. An enumeration whose members the
' handler does not name (it parses them from text) holds the single member None.
Namespace Litle.Sdk
  Public Enum orderSourceType
    ecommerce
    installment
    mailorder
    recurring
    retail
    telephone
    item3dsAuthenticated
    item3dsAttempted
    recurringtel
  End Enum

  Public Enum echeckAccountTypeEnum
    Checking
    Savings
    Corporate
    CorporateSavings
  End Enum

  Public Enum posCatLevelEnum
    None
    selfservice
  End Enum

  Public Enum fundingSourceTypeEnum
    None
    PREPAID
  End Enum

  Public Enum methodOfPaymentTypeEnum
    None
  End Enum

  Public Enum countryTypeEnum
    None
  End Enum

  Public Enum posCapabilityTypeEnum
    None
  End Enum

  Public Enum posEntryModeTypeEnum
    None
  End Enum

  Public Enum posCardholderIdTypeEnum
    None
  End Enum

  Public Enum affluenceTypeEnum
    None
  End Enum

  Public Enum cardProductTypeEnum
    None
  End Enum
End Namespace

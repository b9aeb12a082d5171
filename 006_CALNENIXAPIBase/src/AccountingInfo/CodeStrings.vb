Namespace AccountingInfo
  ''' <summary>
  ''' Names of the receipt and receipt-type properties whose read-only and required states
  ''' ARReceipt and ARReceiptType switch.
  ''' </summary>
  Friend NotInheritable Class PropertyName
    Public Const ActualAmount As String = "ActualAmount"
    Public Const BillMasterCustomerId As String = "BillMasterCustomerId"
    Public Const BillSubCustomerId As String = "BillSubCustomerId"
    Public Const ReceiptTypeCode As String = "ReceiptTypeCode"
    Public Const CurrencyCode As String = "CurrencyCode"
    Public Const Comments As String = "Comments"
    Public Const CCCity As String = "CCCity"
    Public Const CCState As String = "CCState"
    Public Const PaymentHandler As String = "PaymentHandler"
    Public Const CCLength As String = "CCLength"
    Public Const CCStartDigits As String = "CCStartDigits"
    Public Const ValidateCheckDigitFlag As String = "ValidateCheckDigitFlag"
    Public Const CreditCardTypeCode As String = "CreditCardTypeCode"
    Public Const MerchantId As String = "MerchantId"
    Public Const DefaultFlag As String = "DefaultFlag"
    Public Const DefaultForWebFlag As String = "DefaultForWebFlag"
  End Class

  ''' <summary>
  ''' Code values the receipt rules compare with.
  ''' </summary>
  Friend NotInheritable Class BaseApplicationCodeStrings
    Public Const ARReceiptStatusCodeActiveValue As String = "A"
  End Class

  Friend NotInheritable Class CountryStrings
    Public Const USA As String = "USA"
  End Class

  ''' <summary>
  ''' Receipt availability codes (FAR RECEIPT_AVAILABILITY).
  ''' </summary>
  Friend NotInheritable Class AvailabilityCodeStrings
    Public Const NONE As String = "NONE"
    Public Const WEB As String = "WEB"
    Public Const CALNENIX As String = "CALNENIX"
  End Class

  ''' <summary>
  ''' Card types recognised in a receipt type's description, compared in upper case.
  ''' </summary>
  Friend NotInheritable Class CreditCardTypeCodeStrings
    Public Const Switch As String = "SWITCH"
    Public Const Solo As String = "SOLO"
  End Class

  ''' <summary>
  ''' Payment handler codes (CCP), as 005 routes them.
  ''' </summary>
  Friend NotInheritable Class CreditProcessorCodeStrings
    Public Const PayPal As String = "PAYPAL"
  End Class

  ''' <summary>
  ''' Subsystem and type of the application codes looked up in the cache.
  ''' </summary>
  Friend NotInheritable Class LookupNameStrings
    Public Const CCP As String = "CCP"
    Public Const CreditCardType As String = "CREDIT_CARD_TYPE"
  End Class

  ''' <summary>
  ''' Request, table, column and value names of the accounting-manager membership query.
  ''' </summary>
  Friend NotInheritable Class SchemaNameStrings
    Public Const Accounting As String = "Accounting"
  End Class

  Friend NotInheritable Class TableNameStrings
    Public Const PsmGroup As String = "PSM_GROUP"
    Public Const PsmGroupMember As String = "PSM_GROUP_MEMBER"
    Public Const PsmUser As String = "PSM_USER"
  End Class

  ''' <summary>
  ''' Id and FlagValue are suffixes: "User" &amp; Id is USER_ID.
  ''' </summary>
  Friend NotInheritable Class ColumnNameStrings
    Public Const UserId As String = "USER_ID"
    Public Const OrgId As String = "ORG_ID"
    Public Const OrgUnitId As String = "ORG_UNIT_ID"
    Public Const GroupId As String = "GROUP_ID"
    Public Const ActiveFlag As String = "ACTIVE_FLAG"
    Public Const Id As String = "_ID"
    Public Const FlagValue As String = "_FLAG"
  End Class

  Friend NotInheritable Class ValueStrings
    Public Const YesValue As String = "Y"
  End Class
End Namespace

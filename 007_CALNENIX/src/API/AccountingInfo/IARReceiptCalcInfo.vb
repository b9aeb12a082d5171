Namespace API.AccountingInfo
  ''' <summary>
  ''' Receipt figures worked out for a receipt transfer. FundRaisingEventRegistrants declares a
  ''' variable of this type and reads no member of it.
  ''' </summary>
  Public Interface IARReceiptCalcInfo
  End Interface
End Namespace

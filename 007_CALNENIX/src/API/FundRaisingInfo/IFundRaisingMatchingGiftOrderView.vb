' Describes a read-only order line row, keyed by order number and line, with the billed customer
' as a master and sub id pair and with base and actual total amounts.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingMatchingGiftOrderView classes implement.
  ''' </summary>
  Public Interface IFundRaisingMatchingGiftOrderView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property BillMasterCustomerId() As String
    ReadOnly Property BillSubCustomerId() As Integer
    ReadOnly Property OrderNumber() As String
    ''' <summary>
    ''' Decimal here, matching the Fill parameter of IFundRaisingMatchingGiftOrderViewList but not
    ''' the Integer OrderLineNumber of IFundRaisingHouseholdCredit.
    ''' </summary>
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property LineStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property OrderDate() As Date
    ReadOnly Property BaseTotalAmount() As Decimal
    ReadOnly Property ActualTotalAmount() As Decimal
    ReadOnly Property ProductTypeCode() As CALNENIX.API.Core.ICode
  End Interface
End Namespace

' Describes one line of a registrant's registration detail. It links a registrant, an event
' product, an event detail, an event master and a parent registrant. It carries type, relationship
' and class codes, billed amounts, a quantity, parent order references, a wait-list flag and
' in-honour text, plus read-only audit fields and related objects.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventRegistrantDetail classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventRegistrantDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventRegistrantDetailId() As Long
    Property FundRaisingEventRegistrantId() As Long
    Property FundRaisingEventProductId() As Long
    Property FundRaisingEventDetailId() As Long
    Property ParentFundRaisingEventRegistrantId() As Long
    ''' <summary>
    ''' Each of the three codes is given both as ICode and as String, with no link between the two
    ''' in this contract.
    ''' </summary>
    Property RegistrantTypeCode() As CALNENIX.API.Core.ICode
    Property RegistrantTypeCodeString() As String
    Property ComponentFlag() As Boolean
    Property BilledFairMarketValue() As Decimal
    Property BilledAmount() As Decimal
    Property Quantity() As Long
    ''' <summary>
    ''' The parent order is referenced by a String order number and an Integer line number.
    ''' </summary>
    Property ParentOrderLineNumber() As Integer
    Property WaitListFlag() As Boolean
    Property RegistrantRelationshipCode() As CALNENIX.API.Core.ICode
    Property RegistrantRelationshipCodeString() As String
    Property RegistrantClassCode() As CALNENIX.API.Core.ICode
    Property RegistrantClassCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property FundRaisingEventRegistrantInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant
    ReadOnly Property FundRaisingEventProductInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProduct
    ReadOnly Property FundRaisingFunctionInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventMaster
    ReadOnly Property FundRaisingEventInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    Property ParentOrderNumber() As String
    Property InHonourOf() As String
    Property FundRaisingEventMasterId() As Long
  End Interface
End Namespace

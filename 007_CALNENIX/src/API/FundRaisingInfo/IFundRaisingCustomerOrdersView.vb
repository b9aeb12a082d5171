' Read-only view contract for fundraising order totals by organization, campaign and ship-to
' customer. No member has a setter. FundRaisingTotalAmount is a String, so callers must convert it
' before using it as a number.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCustomerOrdersView classes implement.
  ''' </summary>
  Public Interface IFundRaisingCustomerOrdersView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property Campaign() As String
    ReadOnly Property ShipMasterCustomerId() As String
    ReadOnly Property ShipSubCustomerId() As Integer
    ReadOnly Property RecordType() As String
    ReadOnly Property FundRaisingTotalAmount() As String
  End Interface
End Namespace

' Read-only view of one market search result row. It flattens market fields, organization and
' unit, subsystem and product codes into properties that callers can read but never set.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingMarketSearchView classes implement.
  ''' </summary>
  Public Interface IMarketingMarketSearchView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' RowNumber is a String, not a numeric type.
    ''' </summary>
    ReadOnly Property RowNumber() As String
    ReadOnly Property Organization() As String
    ReadOnly Property OrganizationUnit() As String
    ReadOnly Property MarketCode() As String
    ReadOnly Property Description() As String
    ReadOnly Property ActiveFlag() As Boolean
    ReadOnly Property ValidFrom() As Date
    ReadOnly Property ValidTo() As Date
    ReadOnly Property MarketDate() As Date
    ReadOnly Property AgencyMasterCustomer() As String
    ReadOnly Property AgencySubCustomer() As Integer
    ReadOnly Property MarketingCost() As Decimal
    ''' <summary>
    ''' Subsystem is a plain String here, whereas IMarketingMarketDetail and IMarketingMapFunction
    ''' expose Subsystem as an ICode.
    ''' </summary>
    ReadOnly Property Subsystem() As String
    ReadOnly Property ParentProduct() As String
    ReadOnly Property ProductCode() As String
    ''' <summary>
    ''' Campaign, department and promotion each appear as a read-only ICode and a read-only String.
    ''' </summary>
    ReadOnly Property CampaignCode() As CALNENIX.API.Core.ICode
    ReadOnly Property CampaignCodeString() As String
    ReadOnly Property DepartmentCode() As CALNENIX.API.Core.ICode
    ReadOnly Property DepartmentCodeString() As String
    ReadOnly Property PromotionCode() As CALNENIX.API.Core.ICode
    ReadOnly Property PromotionCodeString() As String
  End Interface
End Namespace

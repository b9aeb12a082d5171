' Describes a requirement entry for a meeting product with required dates, quantity, cost, vendor,
' status and currency. It holds the related actual entries in the read-only
' MeetingRequirementActuals collection.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingRequirementInventory classes implement.
  ''' </summary>
  Public Interface IMeetingRequirementInventory
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MeetingRequirementInventoryId() As Long
    Property ProductId() As Long
    Property RequirementCode() As CALNENIX.API.Core.ICode
    Property RequirementCodeString() As String
    Property RequirementSubcode() As CALNENIX.API.Core.ICode
    Property RequirementSubcodeString() As String
    Property VendorMasterCustomer() As String
    Property VendorSubCustomer() As Integer
    Property RequiredStartDate() As Date
    Property RequiredEndDate() As Date
    ''' <summary>
    ''' RequiredQuantity is a settable Long, while AvailableQuantity is read-only; the interface
    ''' does not define how AvailableQuantity is obtained.
    ''' </summary>
    Property RequiredQuantity() As Long
    Property EnforceInventoryFlag() As Boolean
    Property Cost() As Decimal
    Property RequirementStatusCode() As CALNENIX.API.Core.ICode
    Property RequirementStatusCodeString() As String
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property VendorInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property AvailableQuantity() As Long
    ReadOnly Property VendorLabelName() As String
    ''' <summary>
    ''' Read-only, so actuals change only through the collection's own members, and that collection
    ''' itself declares only Add and CreateNew.
    ''' </summary>
    ReadOnly Property MeetingRequirementActuals() As CALNENIX.API.MeetingInfo.IMeetingRequirementActuals
    Property CurrencyCode() As CALNENIX.API.Core.ICode
    Property CurrencyCodeString() As String
  End Interface
End Namespace

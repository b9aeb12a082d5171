' Describes a membership dues schedule: its id within an organization and unit, a description, an
' active flag, basis and approach codes, and limits on associates. It reaches its detail rows
' through Details, along with related order details, product pricing and associates, and it has
' the read-only IsPricingLinkedToSchedule flag.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipDuesSchedule classes implement.
  ''' </summary>
  Public Interface IMembershipDuesSchedule
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ScheduleId() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Description() As String
    Property ActiveFlag() As Boolean
    Property BasisCategoryCode() As CALNENIX.API.Core.ICode
    Property BasisTypeCode() As CALNENIX.API.Core.ICode
    Property LimitAssociatesFlag() As Boolean
    Property DefaultAssociatesAllowed() As Integer
    Property ScheduleApproachCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Details() As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetails
    ReadOnly Property OrderDetails() As CALNENIX.API.OrderInfo.IOrderDetails
    ReadOnly Property ProductPricingList() As CALNENIX.API.ProductInfo.IProductPricingList
    ReadOnly Property IsPricingLinkedToSchedule() As Boolean
    ReadOnly Property AssociatesBySchedule() As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociates
    ''' <summary>
    ''' BasisCategoryCode, BasisTypeCode and ScheduleApproachCode are ICode properties, and each has
    ''' a String counterpart declared here at the end.
    ''' </summary>
    Property BasisCategoryCodeString() As String
    Property BasisTypeCodeString() As String
    Property ScheduleApproachCodeString() As String
  End Interface
End Namespace

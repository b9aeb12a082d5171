' Declares a membership group. Its settable properties cover scope, status, proration and default
' start and end masks. It also exposes read-only audit fields and related customer, detail and
' product collections. Coded values appear both as ICode and as a String twin.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipGroup classes implement.
  ''' </summary>
  Public Interface IMembershipGroup
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Description() As String
    Property ActiveFlag() As Boolean
    Property PrimaryFlag() As Boolean
    Property ProrationIntervalCode() As CALNENIX.API.Core.ICode
    Property DefaultStartMask() As CALNENIX.API.Core.ICode
    Property DefaultEndMask() As CALNENIX.API.Core.ICode
    Property DefaultGraceMonths() As Integer
    Property StartDateChngFlag() As Boolean
    Property EndDateChngFlag() As Boolean
    Property DefaultProrateAmountFlag() As Boolean
    ''' <summary>
    ''' The audit members and ConcurrencyId have no setter, so a caller working through this
    ''' interface cannot change them.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' The related collections are read-only properties, so a caller can change their contents but
    ''' cannot replace the collection objects.
    ''' </summary>
    ReadOnly Property CustomerCurrentMembershipInfoList() As CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfoList
    ReadOnly Property Details() As CALNENIX.API.MembershipInfo.IMembershipGroupDetails
    Property MemberGroup() As String
    ReadOnly Property Products() As CALNENIX.API.ProductInfo.IProducts
    ''' <summary>
    ''' Boolean check beside the Products collection that tells whether the group has any products.
    ''' </summary>
    ReadOnly Property IsProductsExistsForMemberGroup() As Boolean
    Property IncludeInMemberCountsFlag() As Boolean
    ''' <summary>
    ''' String twins of the DefaultStartMask, DefaultEndMask and ProrationIntervalCode ICode
    ''' properties above.
    ''' </summary>
    Property DefaultStartMaskString() As String
    Property DefaultEndMaskString() As String
    Property ProrationIntervalCodeString() As String
  End Interface
End Namespace

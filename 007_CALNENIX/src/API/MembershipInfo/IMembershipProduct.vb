' Declares a membership product, meaning a product placed under a group and level. It keeps
' settable placement, mask, renewal and subgroup fields. It also gives read-only access to counts,
' postal links, subscriptions, the linked product and customer, and membership dates.
' CreatePostalLink builds a postal link from a country and optional state and postal range.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipProduct classes implement.
  ''' </summary>
  Public Interface IMembershipProduct
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' A Long key. IMembershipProducts.Fill takes the same type, while
    ''' IMembershipProductView.ProductId is a String.
    ''' </summary>
    Property ProductId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' MemberGroup, DefaultEndMask, DefaultStartMask and AssociateClassCode are ICode values. Each
    ''' has a String twin at the end of the interface.
    ''' </summary>
    Property MemberGroup() As CALNENIX.API.Core.ICode
    Property Level1() As String
    Property Level2() As String
    Property Level3() As String
    Property Description() As String
    Property DefaultEndMask() As CALNENIX.API.Core.ICode
    Property RecalculateRenewalFlag() As Boolean
    Property RenewAllComponentsFlag() As Boolean
    ''' <summary>
    ''' The subgroup customer is written as a String master id plus an Integer sub id.
    ''' SubGroupCustomer further down reads it back as a whole ICustomer.
    ''' </summary>
    Property SubgroupMasterCustomer() As String
    Property SubgroupSubCustomer() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Counts, PostalLinks and Subscriptions are read-only collections of this product's related
    ''' rows, so the collection objects cannot be replaced through this interface.
    ''' </summary>
    ReadOnly Property Counts() As CALNENIX.API.MembershipInfo.IMembershipCounts
    ReadOnly Property PostalLinks() As CALNENIX.API.MembershipInfo.IMembershipProductPostalLinks
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    Property DefaultStartMask() As CALNENIX.API.Core.ICode
    ReadOnly Property Subscriptions() As CALNENIX.API.MembershipInfo.IMembershipRateSubscriptions
    ReadOnly Property SubGroupCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' Two read-only Integer totals for the subgroup product, one for current active members and
    ''' one for pro forma members.
    ''' </summary>
    ReadOnly Property TotalSubGroupProductCurrentActiveMemberCount() As Integer
    ReadOnly Property TotalSubGroupProductProformaMemberCount() As Integer
    ReadOnly Property ProductCode() As String
    ''' <summary>
    ''' Settable, unlike most related objects here, so a caller can supply the Level1 choices as an
    ''' ICodeList.
    ''' </summary>
    Property Level1List() As CALNENIX.API.Core.ICodeList
    ReadOnly Property MembershipGroupDetail() As CALNENIX.API.MembershipInfo.IMembershipGroupDetail
    Property IncludeInCountFlag() As Boolean
    ReadOnly Property MasterProductFlag() As Boolean
    ''' <summary>
    ''' Read-only dates, so membership start and end cannot be set through this interface.
    ''' </summary>
    ReadOnly Property MembershipStartDate() As Date
    ReadOnly Property MembershipEndDate() As Date
    Property AssociateClassCode() As CALNENIX.API.Core.ICode
    ReadOnly Property MemberProductInfo() As CALNENIX.API.ProductInfo.IProduct
    Property OnlineContentURL() As String
    ''' <summary>
    ''' Only CountryCode is required. StateCode, PostalCodeFrom and PostalCodeTo default to Nothing,
    ''' so CreatePostalLink("US") passes no state and no range. Unlike
    ''' IMembershipProductPostalLinks.CreatePostalLink, this method takes no ProductId.
    ''' </summary>
    Function CreatePostalLink(CountryCode As String, Optional StateCode As String = Nothing, Optional PostalCodeFrom As String = Nothing, Optional PostalCodeTo As String = Nothing) As CALNENIX.API.MembershipInfo.IMembershipProductPostalLink
    Property AssociateClassCodeString() As String
    Property DefaultEndMaskString() As String
    Property DefaultStartMaskString() As String
    Property MemberGroupString() As String
  End Interface
End Namespace

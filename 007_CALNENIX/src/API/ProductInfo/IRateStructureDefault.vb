' Describes one rate structure default record that gathers many criteria fields. These cover
' bill-ship, class and status codes, a specific customer and membership product, a matching set
' for a parent customer, purchasing groups, advertising and exhibition history, fund raising
' recognition, and a region code. Unlike most siblings it also inherits ISystemFields, and it
' declares no AddedBy, ChangedOn or ConcurrencyId of its own.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the RateStructureDefault classes implement.
  ''' </summary>
  Public Interface IRateStructureDefault
    Inherits CALNENIX.API.Core.IBusinessObject, CALNENIX.API.Core.ISystemFields
    ''' <summary>
    ''' The record ID is a settable Long, while the rate structure it names is an ICode with a
    ''' String twin.
    ''' </summary>
    Property RateStructureDefaultId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' Most codes here come in pairs: an ICode property and a settable String property, so either
    ''' form can be used to assign the code.
    ''' </summary>
    Property RateStructure() As CALNENIX.API.Core.ICode
    Property RateStructureString() As String
    Property Description() As String
    Property ActiveFlag() As Boolean
    Property BillShipCode() As CALNENIX.API.Core.ICode
    Property BillShipCodeString() As String
    Property CustomerClassCode() As CALNENIX.API.Core.ICode
    Property CustomerClassCodeString() As String
    Property CustomerStatusCode() As CALNENIX.API.Core.ICode
    Property CustomerStatusCodeString() As String
    ''' <summary>
    ''' A specific customer is given as a string master ID plus an integer sub ID, and the parent
    ''' customer has a matching pair further down.
    ''' </summary>
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ''' <summary>
    ''' Membership is named by parent product and product code strings, and MemberParentProductInfo
    ''' exposes the parent product read-only as an IMembershipGroup.
    ''' </summary>
    Property MemberParentProduct() As String
    Property MemberProductCode() As String
    ''' <summary>
    ''' The Parent-prefixed members mirror the customer fields for a parent customer: class, status,
    ''' IDs, membership products, member organization unit and purchasing group.
    ''' </summary>
    Property ParentCustomerClassCode() As CALNENIX.API.Core.ICode
    Property ParentCustomerClassCodeString() As String
    Property ParentCustomerStatusCode() As CALNENIX.API.Core.ICode
    Property ParentCustomerStatusCodeString() As String
    Property ParentMasterCustomerId() As String
    Property ParentSubCustomerId() As Integer
    Property ParentMemberParentProduct() As String
    Property ParentMemberProductCode() As String
    Property LimitAssociateMembersFlag() As Boolean
    Property IncludeSubsidiariesFlag() As Boolean
    ''' <summary>
    ''' Advertising criteria combine a since date, a value, a parent product and product code, and
    ''' year-to-date, fiscal year-to-date and cumulative Decimal amounts.
    ''' </summary>
    Property AdvertisingPurchaseSinceDate() As Date
    Property AdvertisingValue() As Decimal
    Property AdvertisingParentProduct() As String
    Property AdvertisingProductCode() As String
    Property AdvertisingYtdAmount() As Decimal
    Property AdvertisingFytdAmount() As Decimal
    Property AdvertisingCumAmount() As Decimal
    ''' <summary>
    ''' Exhibition criteria use a since date, a Long priority value, a parent product and product
    ''' code, and Long counts of total and consecutive shows; ExhibitionProductInfo exposes the
    ''' product as an IProduct.
    ''' </summary>
    Property ExhibitionSinceDate() As Date
    Property ExhibitionPriorityValue() As Long
    Property ExhibitionParentProduct() As String
    Property ExhibitionProductCode() As String
    Property ExhibitionTotalShows() As Long
    Property ExhibitionConsecutiveShows() As Long
    ''' <summary>
    ''' Fund raising criteria use a since date and campaign, appeal, fund and recognition level
    ''' codes, with recognition structure and customer type strings declared further down.
    ''' </summary>
    Property FundRaisingRecognitionSinceDate() As Date
    Property FundRaisingCampaign() As CALNENIX.API.Core.ICode
    Property FundRaisingCampaignString() As String
    Property FundRaisingAppeal() As CALNENIX.API.Core.ICode
    Property FundRaisingAppealString() As String
    Property FundRaisingFund() As CALNENIX.API.Core.ICode
    Property FundRaisingFundString() As String
    Property MemberOrganizationUnitId() As CALNENIX.API.Core.ICode
    Property MemberOrganizationUnitIdString() As String
    Property ParentMemberOrganizationUnitId() As CALNENIX.API.Core.ICode
    Property ParentMemberOrganizationUnitIdString() As String
    Property FundRaisingRecognitionLevel() As CALNENIX.API.Core.ICode
    Property FundRaisingRecognitionLevelString() As String
    ''' <summary>
    ''' These Info properties are read-only lookups of related objects: the customer, the parent
    ''' customer, both membership groups and the exhibition product.
    ''' </summary>
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ParentCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property MemberParentProductInfo() As CALNENIX.API.MembershipInfo.IMembershipGroup
    ReadOnly Property ParentMemberParentProductInfo() As CALNENIX.API.MembershipInfo.IMembershipGroup
    ReadOnly Property ExhibitionProductInfo() As CALNENIX.API.ProductInfo.IProduct
    Property LimitEmployeeMembersFlag() As Boolean
    ''' <summary>
    ''' Purchasing group is a plain String for both the customer and the parent, with no ICode twin.
    ''' </summary>
    Property PurchasingGroup() As String
    Property ParentPurchasingGroup() As String
    Property FundRaisingRecognitionStructure() As String
    Property FundRaisingCustomerTypeCode() As String
    ''' <summary>
    ''' Read-only object form of the FundRaisingRecognitionStructure string.
    ''' </summary>
    ReadOnly Property FundRaisingRecognitionStructureInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure
    ''' <summary>
    ''' Region is another ICode with a settable String twin.
    ''' </summary>
    Property WorldBankRegionCode() As CALNENIX.API.Core.ICode
    Property WorldBankRegionCodeString() As String
  End Interface
End Namespace

' Declares a read-only, flattened view of a product under a membership group. It combines product
' catalog fields, sales figures and the group, level, subgroup and renewal settings. Coded fields
' come as an ICode plus a String twin. IMembershipProductViewList fills these by product id.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipProductView classes implement.
  ''' </summary>
  Public Interface IMembershipProductView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' A String here, matching the argument of IMembershipProductViewList.Fill.
    ''' IMembershipProduct.ProductId is a Long.
    ''' </summary>
    ReadOnly Property ProductId() As String
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property ParentProduct() As String
    ReadOnly Property ProductCode() As String
    ReadOnly Property Subsystem() As String
    ReadOnly Property ShortName() As String
    ReadOnly Property LongName() As String
    ''' <summary>
    ''' Flags, the discount percent, sold quantities and the subgroup sub id are typed String in
    ''' this view. Callers get text, not Booleans or numbers.
    ''' </summary>
    ReadOnly Property MasterProductFlag() As String
    ReadOnly Property ProductTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductTypeCodeString() As String
    ReadOnly Property PricingMethodCode() As CALNENIX.API.Core.ICode
    ReadOnly Property PricingMethodCodeString() As String
    ReadOnly Property PackageDiscountPercent() As String
    ReadOnly Property ProductClassCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductClassCodeString() As String
    ReadOnly Property ProductStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductStatusCodeString() As String
    ''' <summary>
    ''' The status, availability, expiration and last-sold dates are DateTime.
    ''' </summary>
    ReadOnly Property ProductStatusDate() As DateTime
    ReadOnly Property AvailableDate() As DateTime
    ReadOnly Property ExpirationDate() As DateTime
    ReadOnly Property UnitOfMeasureCode() As CALNENIX.API.Core.ICode
    ReadOnly Property UnitOfMeasureCodeString() As String
    ''' <summary>
    ''' QuantityPerUnit is one of the few numeric members in the view.
    ''' </summary>
    ReadOnly Property QuantityPerUnit() As Decimal
    ReadOnly Property AvailableToOrdersFlag() As String
    ReadOnly Property RenewableFlag() As String
    ReadOnly Property ReturnableFlag() As String
    ReadOnly Property StandingOrderBackissFlag() As String
    ReadOnly Property LastSoldDate() As DateTime
    ReadOnly Property CumSoldQuantity() As String
    ReadOnly Property YtdSoldQuantity() As String
    ReadOnly Property DescriptionTextId() As String
    ReadOnly Property ProductUrl() As String
    ''' <summary>
    ''' The membership placement fields mirror IMembershipProduct's MemberGroup, Level1 to Level3
    ''' and Description, but as read-only values.
    ''' </summary>
    ReadOnly Property MemberGroup() As CALNENIX.API.Core.ICode
    ReadOnly Property MemberGroupString() As String
    ReadOnly Property Level1() As String
    ReadOnly Property Level2() As String
    ReadOnly Property Level3() As String
    ReadOnly Property Description() As String
    ReadOnly Property SubgroupMasterCustomer() As String
    ReadOnly Property SubgroupSubCustomer() As String
    ReadOnly Property RecalculateRenewalFlag() As String
    ''' <summary>
    ''' Named RenewalAllComponentsFlag here. The matching Boolean on IMembershipProduct is
    ''' RenewAllComponentsFlag.
    ''' </summary>
    ReadOnly Property RenewalAllComponentsFlag() As String
    ReadOnly Property DefaultEndMask() As CALNENIX.API.Core.ICode
    ReadOnly Property DefaultEndMaskString() As String
  End Interface
End Namespace

' Describes a pricing rate structure within an organization unit: description, sort order, and
' default, member-price and purchase flags. Its child default and default-rate lists are reachable
' read-only, and two methods shift its sort position up or down.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the RateStructure classes implement.
  ''' </summary>
  Public Interface IRateStructure
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Description() As String
    Property SortOrder() As Integer
    Property DefaultStructureFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property MemberPriceFlag() As Boolean
    ReadOnly Property Defaults() As CALNENIX.API.ProductInfo.IRateStructureDefaults
    ReadOnly Property DefaultRates() As CALNENIX.API.ProductInfo.IRateStructureDefaultRates
    Property RateStructure() As String
    Property CanPurchaseMemberProductsFlag() As Boolean
    ''' <summary>
    ''' CanDeleteStructure and IsObjectNew are read-only state checks, not settable values.
    ''' </summary>
    ReadOnly Property CanDeleteStructure() As Boolean
    Property PreventRecursion() As Boolean
    ReadOnly Property IsObjectNew() As Boolean
    ''' <summary>
    ''' Both move methods take an Optional Integer that defaults to -1, so a call with no argument
    ''' passes -1 to the implementation.
    ''' </summary>
    Sub MoveSortOrderUp(Optional ByVal ChangeSortNumber As Integer = -1)
    Sub MoveSortOrderDown(Optional ByVal ChangeSortNumber As Integer = -1)
  End Interface
End Namespace

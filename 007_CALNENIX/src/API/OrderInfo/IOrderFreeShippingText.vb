' Contract for one set of free-shipping display text for an organization unit. It holds web and
' mobile text lines, detail URLs, and a web display window bounded by a begin date and an end
' date.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderFreeShippingText classes implement.
  ''' </summary>
  Public Interface IOrderFreeShippingText
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FreeShippingTextId() As Int64
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' ActiveFlag is ReadOnly while the display dates are settable; the audit fields and
    ''' ConcurrencyId are also settable here.
    ''' </summary>
    ReadOnly Property ActiveFlag() As Boolean
    Property WebDisplayBeginDate() As Date
    Property WebDisplayEndDate() As Date
    Property WebLine1Text() As String
    Property WebLine2Text() As String
    Property WebShippingDetailUrl() As String
    Property MobileLine1Text() As String
    Property MobileLine2Text() As String
    Property MobileShippingDetailUrl() As String
    Property AddedBy() As String
    Property AddedOn() As Date
    Property ChangedBy() As String
    Property ChangedOn() As Date
    Property ConcurrencyId() As Int64
    ReadOnly Property OrgUnitInfo() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit
  End Interface
End Namespace

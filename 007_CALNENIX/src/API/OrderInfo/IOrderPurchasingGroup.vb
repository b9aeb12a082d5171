' Declares one purchasing group within an organization and unit, with a description, list code,
' audit fields, and its member rows as a nested collection.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderPurchasingGroup classes implement.
  ''' </summary>
  Public Interface IOrderPurchasingGroup
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Description() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Details is read-only, so its rows are changed through IOrderPurchasingGroupDetails rather
    ''' than replaced.
    ''' </summary>
    ReadOnly Property Details() As CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetails
    Property PurchasingGroup() As String
    Property ListCode() As String
  End Interface
End Namespace

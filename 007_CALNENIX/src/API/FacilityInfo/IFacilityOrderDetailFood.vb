' Food service details for one order line: setup and tear-down dates, a vendor keyed by String and
' Integer ids, a service-for count, comments and read-only audit fields.
Namespace API.FacilityInfo
  ''' <summary>
  ''' The members that the FacilityOrderDetailFood classes implement.
  ''' </summary>
  Public Interface IFacilityOrderDetailFood
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    Property SetupDate() As DateTime
    Property TearDownDate() As DateTime
    Property VendorMasterCustomer() As String
    Property VendorSubCustomer() As Integer
    ''' <summary>
    ''' ServiceForNumber is an Integer here but a Decimal on the room schedule food contract.
    ''' </summary>
    Property ServiceForNumber() As Integer
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

' Describes one customer value row scoped by organization and organization unit: a Decimal
' PriorityValue, the last show, total and consecutive show counts, a LastShowSince date and
' read-only audit fields.
Namespace API.ExhibitionInfo
  ''' <summary>
  ''' The members that the ExhibitionCustomerValue classes implement.
  ''' </summary>
  Public Interface IExhibitionCustomerValue
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property PriorityValue() As Decimal
    ''' <summary>
    ''' LastShow is a String while LastShowSince is a DateTime, and each can be set separately.
    ''' </summary>
    Property LastShow() As String
    Property TotalShows() As Integer
    Property ConsecutiveShows() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    Property LastShowSince() As DateTime
  End Interface
End Namespace

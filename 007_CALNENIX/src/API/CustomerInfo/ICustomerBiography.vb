' Contract for one free-text biography of a customer, scoped to an organization and unit and
' carrying a Long CustomerBiographyId, with read-only audit stamps.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerBiography classes implement.
  ''' </summary>
  Public Interface ICustomerBiography
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerBiographyId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property BiographyText() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

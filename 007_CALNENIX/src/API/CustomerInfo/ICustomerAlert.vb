' Contract for an alert message attached to a customer within an organization and organization
' unit, switched on and off by ActiveFlag, with read-only audit stamps.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAlert classes implement.
  ''' </summary>
  Public Interface ICustomerAlert
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AlertMessage() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ''' <summary>
    ''' Date is the same type as the DateTime used by sibling interfaces.
    ''' </summary>
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

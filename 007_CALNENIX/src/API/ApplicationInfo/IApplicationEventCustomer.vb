' Defines the contract for a customer linked to an application event within an organization and
' unit. It has read-only add audit fields and a read-only ICustomer reached through CustomerInfo.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationEventCustomer classes implement.
  ''' </summary>
  Public Interface IApplicationEventCustomer
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Subsystem() As String
    Property EventCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
  End Interface
End Namespace

' Read-only row describing a customer in duplicate lists: master and sub ids, organization and
' unit, last-first name and record type. It has no setters, so it only reports values.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDuplicateView classes implement.
  ''' </summary>
  Public Interface ICustomerDuplicateView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Int32
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property RecordType() As String
  End Interface
End Namespace

' Declares a business object that links a customer, identified by master and sub ids, to a postal
' code, a country and a PrimarySearchGroup string. CountryCode is an ICode object rather than a
' string, and the audit fields stay read-only.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerPostalMap classes implement.
  ''' </summary>
  Public Interface ICustomerPostalMap
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property CountryCode() As CALNENIX.API.Core.ICode
    Property PostalCode() As String
    Property PrimarySearchGroup() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property OrganizationID() As String
    Property OrganizationUnitID() As String
  End Interface
End Namespace

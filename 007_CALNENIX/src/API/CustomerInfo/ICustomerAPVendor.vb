' Declares the contract for one record tying a customer, keyed by master and sub IDs, to a vendor
' number and vendor site.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAPVendor classes implement.
  ''' </summary>
  Public Interface ICustomerAPVendor
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property VendorNumber() As String
    Property VendorSiteId() As Long
    ''' <summary>
    ''' Audit stamps and the concurrency value are get-only here, so callers cannot assign them
    ''' through this interface.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

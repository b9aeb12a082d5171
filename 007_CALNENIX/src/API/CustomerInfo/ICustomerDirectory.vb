' Contract for one directory entry of a customer: customer keys, a description, and read-only
' audit fields with ConcurrencyId.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDirectory classes implement.
  ''' </summary>
  Public Interface ICustomerDirectory
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property DirectoryDescription() As String
    ''' <summary>
    ''' Only the keys and description are settable; the audit fields have no setters.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

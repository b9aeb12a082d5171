' Contract for one change record of a customer that pairs old and new postal codes with old and
' new primary search groups, with read-only audit stamps.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerChapterHistory classes implement.
  ''' </summary>
  Public Interface ICustomerChapterHistory
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerChapterHistoryId() As Long
    Property MasterCustomerId() As String
    ''' <summary>
    ''' Int32 is the same type as the Integer used for SubCustomerId elsewhere.
    ''' </summary>
    Property SubCustomerId() As Int32
    Property OldPostalCode() As String
    Property NewPostalCode() As String
    Property OldPrimarySearchGroup() As String
    Property NewPrimarySearchGroup() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

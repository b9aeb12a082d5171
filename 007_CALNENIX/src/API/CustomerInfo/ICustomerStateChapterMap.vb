' Declares a state-to-chapter mapping header identified by country and state, whose read-only
' detail collection holds the mapped chapters.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerStateChapterMap classes implement.
  ''' </summary>
  Public Interface ICustomerStateChapterMap
    Inherits CALNENIX.API.Core.IBusinessObject
    Property StateCode() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property CountryCode() As CALNENIX.API.Core.ICode
    Property CountryCodeString() As String
    ''' <summary>
    ''' The details collection has no setter, so callers work on the returned collection rather than
    ''' replacing it.
    ''' </summary>
    ReadOnly Property CustomerStateChapterMapDetails() As CALNENIX.API.CustomerInfo.ICustomerStateChapterMapDetails
  End Interface
End Namespace

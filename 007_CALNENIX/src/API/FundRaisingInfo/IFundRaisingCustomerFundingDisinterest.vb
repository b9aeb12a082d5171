' Contract for one funding disinterest entry, linked to a customer by master and sub id. Its code
' is held both as ICode and as String, its comments are writable and its audit fields are
' read-only.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCustomerFundingDisinterest classes implement.
  ''' </summary>
  Public Interface IFundRaisingCustomerFundingDisinterest
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingCustomerDisinterestId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property FundingDisinterestCode() As CALNENIX.API.Core.ICode
    Property FundingDisinterestCodeString() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    Property Comments() As String
  End Interface
End Namespace

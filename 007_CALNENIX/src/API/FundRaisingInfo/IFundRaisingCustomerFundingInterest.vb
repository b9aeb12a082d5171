' Contract for one funding interest entry, keyed by its own Long id and linked to a customer by
' master and sub id. Unlike the disinterest entry, it exposes its code only as ICode, with no
' String twin.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCustomerFundingInterest classes implement.
  ''' </summary>
  Public Interface IFundRaisingCustomerFundingInterest
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingCustomerInterestId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property FundingInterestCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    Property Comments() As String
  End Interface
End Namespace

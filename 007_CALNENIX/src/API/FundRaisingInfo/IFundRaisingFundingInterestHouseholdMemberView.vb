' Read-only row that pairs a household member with one funding interest record, in the same shape
' as the disinterest row. It holds the ids, name, customer pair, interest code as ICode and
' String, and comments, none of them settable.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingFundingInterestHouseholdMemberView classes implement.
  ''' </summary>
  Public Interface IFundRaisingFundingInterestHouseholdMemberView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CustomerHouseholdMemberId() As Long
    ReadOnly Property CustomerHouseholdId() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property FundRaisingCustomerInterestId() As Long
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property FundingInterestCode() As CALNENIX.API.Core.ICode
    ReadOnly Property FundingInterestCodeString() As String
    ReadOnly Property Comments() As String
  End Interface
End Namespace

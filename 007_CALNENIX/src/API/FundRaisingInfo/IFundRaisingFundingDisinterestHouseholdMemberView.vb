' Read-only row that pairs a household member with one funding disinterest record. It holds the
' household and member ids, name, customer id pair, disinterest code as ICode and String, and
' comments, and no member has a setter.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingFundingDisinterestHouseholdMemberView classes implement.
  ''' </summary>
  Public Interface IFundRaisingFundingDisinterestHouseholdMemberView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CustomerHouseholdMemberId() As Long
    ReadOnly Property CustomerHouseholdId() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property FundRaisingCustomerDisinterestId() As Long
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property FundingDisinterestCode() As CALNENIX.API.Core.ICode
    ReadOnly Property FundingDisinterestCodeString() As String
    ReadOnly Property Comments() As String
  End Interface
End Namespace

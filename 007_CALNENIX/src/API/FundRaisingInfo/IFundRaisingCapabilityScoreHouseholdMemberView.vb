' Read-only view row pairing a household member, named by LastFirstName, with a capability score;
' every member is ReadOnly. It repeats the score fields of IFundRaisingCapabilityScore, adds the
' household ids, and leaves out the audit fields and the concurrency id.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCapabilityScoreHouseholdMemberView classes implement.
  ''' </summary>
  Public Interface IFundRaisingCapabilityScoreHouseholdMemberView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CustomerHouseholdMemberId() As Long
    ReadOnly Property CustomerHouseholdId() As String
    ReadOnly Property LastFirstName() As String
    ''' <summary>
    ''' Declared Long, while IFundRaisingCapabilityScore declares its id as Decimal; copying a score
    ''' id into this type needs a whole number within Long range.
    ''' </summary>
    ReadOnly Property FundRaisingCustomerCapabilityScoreId() As Long
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property CapabilityCode() As CALNENIX.API.Core.ICode
    ReadOnly Property InclinationCode() As CALNENIX.API.Core.ICode
    ReadOnly Property CalculatedCapabilityScoreCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AssignedCapabilityScoreCode() As CALNENIX.API.Core.ICode
    ReadOnly Property DateFrom() As Date
    ReadOnly Property DateTo() As Date
    ReadOnly Property Comments() As String
    ReadOnly Property ActiveFlag() As Boolean
  End Interface
End Namespace

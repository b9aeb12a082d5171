' Read-only view row pairing a household member with an appeal activity; every member is ReadOnly,
' so nothing can be changed through this contract. Appeal, Campaign and Fund are typed as ICode
' here, whereas IFundRaisingAppealActivity holds them as plain strings.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingAppealActivityHouseholdMemberView classes implement.
  ''' </summary>
  Public Interface IFundRaisingAppealActivityHouseholdMemberView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CustomerHouseholdMemberId() As Long
    ReadOnly Property CustomerHouseholdId() As String
    ''' <summary>
    ''' CustomerActivityId has the same Long type as the single parameter of the list's Fill method.
    ''' </summary>
    ReadOnly Property CustomerActivityId() As Long
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property ActivityDate() As Date
    ReadOnly Property FundRaisingAppealActivityId() As Long
    ReadOnly Property AppealActivityCode() As CALNENIX.API.Core.ICode
    ReadOnly Property Comments() As String
    ReadOnly Property KeyCode() As String
    ReadOnly Property Description() As String
    ReadOnly Property Appeal() As CALNENIX.API.Core.ICode
    ReadOnly Property Campaign() As CALNENIX.API.Core.ICode
    ReadOnly Property Fund() As CALNENIX.API.Core.ICode
    ReadOnly Property ListCode() As String
    ReadOnly Property MarketCode() As String
  End Interface
End Namespace

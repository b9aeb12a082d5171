' Defines a fund-raising team keyed by organization, unit and team code, with a class code, a date
' range, audit fields, credits and two solicitor link collections. It also declares members that
' refresh the current list and add or remove solicitor links.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingTeam classes implement.
  ''' </summary>
  Public Interface IFundRaisingTeam
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Team() As String
    Property Description() As String
    ''' <summary>
    ''' ActiveFlag has a getter only here, while BeginDate and EndDate are settable.
    ''' </summary>
    ReadOnly Property ActiveFlag() As Boolean
    Property TeamClassCode() As CALNENIX.API.Core.ICode
    Property TeamClassCodeString() As String
    Property BeginDate() As DateTime
    Property EndDate() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property FundRasingCredits() As CALNENIX.API.FundRaisingInfo.IFundRaisingCredits
    ''' <summary>
    ''' Solicitors and CurrentSolicitors share the type IFundRaisingCustomerSolicitorTeams, and
    ''' RefreshCurrentSolicitorsList is the declared member for renewing the second one.
    ''' </summary>
    ReadOnly Property Solicitors() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams
    ReadOnly Property CurrentSolicitors() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams
    Sub RefreshCurrentSolicitorsList()
    ''' <summary>
    ''' AddSolicitor returns the new IFundRaisingCustomerSolicitorTeam link, while RemoveSolicitor
    ''' picks a link by an Int32 UniqueId and reports the outcome as a Boolean.
    ''' </summary>
    Function AddSolicitor() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam
    Function RemoveSolicitor(ByVal UniqueId As Int32) As Boolean
  End Interface
End Namespace

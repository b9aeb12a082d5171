' Contract for assigning a solicitor to a prospect customer within a team. Each record has its own
' Long id, and both the prospect and the solicitor are given as master and sub ids. It carries
' begin and end dates, an active flag, and writable appeal, campaign and fund keys, each paired
' with a read-only Info object. Three members deal with the prospect being assigned to another
' solicitor.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCustomerSolicitorTeam classes implement.
  ''' </summary>
  Public Interface IFundRaisingCustomerSolicitorTeam
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingCustomerSolicitorTeamId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property SolicitorMasterCustomer() As String
    Property SolicitorSubCustomer() As Integer
    Property Team() As String
    Property TeamClassCode() As CALNENIX.API.Core.ICode
    Property BeginDate() As Date
    Property EndDate() As Date
    Property ActiveFlag() As Boolean
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ProspectTotalGiving() As Decimal
    ReadOnly Property FundRaisingCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property SolicitorCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property TeamInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingTeam
    ReadOnly Property SolicitorGoals() As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoals
    ReadOnly Property SolicitorLastFirstName() As String
    ReadOnly Property ProspectLastFirstName() As String
    Property Appeal() As String
    ReadOnly Property AppealInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal
    Property Campaign() As String
    ReadOnly Property CampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign
    Property Fund() As String
    ReadOnly Property FundInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund
    ''' <summary>
    ''' These two properties form a second solicitor pair that can be written independently of
    ''' SolicitorMasterCustomer and SolicitorSubCustomer.
    ''' </summary>
    Property ReassignedSolicitorMasterCustomer() As String
    Property ReassignedSolicitorSubCustomer() As Integer
    ''' <summary>
    ''' The three members that follow return a DataSet, nothing and a Boolean respectively. The
    ''' interface sets no order among them.
    ''' </summary>
    Function GetProspectAssignedToOtherSolicitor() As DataSet
    Sub ValidateProspectAssignedToOtherSolicitorIssue()
    Function IsProspectAssignedToOtherSolicitor() As Boolean
  End Interface
End Namespace

' Describes a person's registration for a fund-raising event. It covers identity and address, team
' membership and captain role, waiver, check-in and bid number, goal and money totals, prize
' eligibility, and display consents. Related data such as the customer, team, event detail, prize
' awards, transactions and relationships is exposed read-only. The settable Move properties sit
' alongside ValidateBeforeMove and the collection's MoveWalker. The action methods create an
' employer relationship, assign a team, link or unlink registrations, delete the walker and create
' a receipt.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventRegistrant classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventRegistrant
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventRegistrantId() As Long
    Property FundRaisingEventDetailId() As Long
    ''' <summary>
    ''' The customer is keyed by a String master id plus an Integer sub id, which is the same pair
    ''' that CreateEmployerRelationship and AddLinkedRegistrations take.
    ''' </summary>
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property FundRaisingEventTeamId() As Long
    Property TeamCaptainFlag() As Boolean
    Property TeamLeadFlag() As Boolean
    Property QualifiedFlag() As Boolean
    Property WaiverFlag() As Boolean
    ''' <summary>
    ''' WaiverDate is a Date value type, so an unassigned waiver date reads as Date.MinValue rather
    ''' than Nothing.
    ''' </summary>
    Property WaiverDate() As Date
    Property CheckedInFlag() As Boolean
    Property BidNumber() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CustomerDemographics() As CALNENIX.API.CustomerInfo.ICustomerDemographics
    Property IsTeamWalker() As Boolean
    Property City() As String
    Property State() As String
    Property PostalCode() As String
    Property Address1() As String
    Property Address2() As String
    Property IndividualWalker() As Boolean
    ReadOnly Property FundEventWalkTeam() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeam
    Property CompanyName() As String
    Property TeamCaptainName() As String
    ''' <summary>
    ''' Registered-as comes both as ICode and as String, and the interface does not tie the pair
    ''' together. The same holds for shirt size, registrant status and bid number control codes.
    ''' </summary>
    Property RegisteredAsCode() As CALNENIX.API.Core.ICode
    Property RegisteredAsCodeString() As String
    Property TeamCaptainRegistrantId() As Long
    Property ShirtSizeCode() As CALNENIX.API.Core.ICode
    Property ShirtSizeCodeString() As String
    ReadOnly Property RegistrantCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property PrizeAwards() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizeAwards
    Property PrimaryEmployerName() As String
    ReadOnly Property RegistrantTeamCaptain() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant
    ReadOnly Property EventName() As String
    ReadOnly Property FundEventDetail() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    Property GoalAmount() As Decimal
    ReadOnly Property EventTeamLinkInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLink
    Property RegistrationDate() As Date
    ReadOnly Property AddressTypeCodeList() As CALNENIX.API.Core.ICodeList
    Property AddressTypeCode() As String
    Property RegistrantStatusCode() As CALNENIX.API.Core.ICode
    Property RegistrantStatusCodeString() As String
    ReadOnly Property IsActive() As Boolean
    ''' <summary>
    ''' TransferToRegistrantID through MoveCaptainID are settable; in this block, only
    ''' MoveRegisteredAsList and LeadName are read-only.
    ''' </summary>
    Property TransferToRegistrantID() As Long
    Property MoveTeamId() As Long
    Property IsAmountDistributedByTeam() As Boolean
    Property CreditAmount() As Decimal
    Property MoveFndEventDetailID() As Long
    ReadOnly Property MoveRegisteredAsList() As CALNENIX.API.Core.ICodeList
    Property MoveRegisteredAs() As String
    Property MoveTeamCaptainFlag() As Boolean
    Property MoveTeamNumOfWalkers() As Long
    Property MoveTeamNumOfCaptains() As Long
    ''' <summary>
    ''' MoveTeamCaptainList is the only settable collection-typed member of this interface; every
    ''' other collection here is read-only.
    ''' </summary>
    Property MoveTeamCaptainList() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants
    ReadOnly Property LeadName() As String
    Property MoveWalkerGoalAmount() As Decimal
    Property MoveCaptainID() As Long
    Property SelectRegistrant() As Boolean
    ReadOnly Property WalkerTransactions() As CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsViewList
    ReadOnly Property QualifiedPrizeDetails() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizes
    ReadOnly Property NonQualifiedPrizeDetails() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizes
    Property CompanyMatchingGiftFlag() As Boolean
    Property CompanySponsorshipInterestFlag() As Boolean
    Property DisplayNameConsentFlag() As Boolean
    Property DisplayDonationsOnlineFlag() As Boolean
    Property DisplayDonationAmountsFlag() As Boolean
    ''' <summary>
    ''' The received, outstanding and net amounts and the goal percentage are read-only Decimals
    ''' computed by the implementation, while GoalAmount is the settable goal beside them.
    ''' </summary>
    ReadOnly Property AmountReceived() As Decimal
    ReadOnly Property MatchingGiftsReceived() As Decimal
    ReadOnly Property TotalReceived() As Decimal
    ReadOnly Property MoneyOutStanding() As Decimal
    ReadOnly Property MatchingGiftsOutstanding() As Decimal
    ReadOnly Property RegistrantCaptainName() As String
    ReadOnly Property GoalPercentage() As Decimal
    ReadOnly Property NetReceivable() As Decimal
    ReadOnly Property ProductMapList() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMaps
    ReadOnly Property FndPrizeOptionList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property TotalOfflineDonationsRec() As Decimal
    Property PrimaryBidNumberFlag() As Boolean
    Property AvailableToWebFlag() As Boolean
    Property HeadOfHouseholdFlag() As Boolean
    ReadOnly Property FundEventRelationships() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRelationshipViewList
    Property RegistrantURL() As String
    ReadOnly Property FundRaisingEventRegistrantDetails() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantDetails
    Property RegistrantName() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property RegisteredAsFormal() As String
    Property RegisteredAsInformal() As String
    Property BidNumberControlCode() As CALNENIX.API.Core.ICode
    Property BidNumberControlCodeString() As String
    ''' <summary>
    ''' Reports only success or failure as a Boolean; the employer is keyed by the same String and
    ''' Integer pair used for customers.
    ''' </summary>
    Function CreateEmployerRelationship(ByVal EmployerMasterCustomerID As String, ByVal EmployerSubCustomerID As Integer) As Boolean
    Function AssignTeamToEvent(ByVal TeamID As Long) As Boolean
    Sub AddLinkedRegistrations(ByVal LinkedRegistrantMasterCustomerID As String, ByVal LinkedRegistrantSubCustomerID As Integer)
    Sub RemoveLinkedRegistration(ByVal Registrant As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant)
    Function DeleteWalker() As Boolean
    ''' <summary>
    ''' Returns a String instead of a Boolean, so the result can carry text; which value means the
    ''' move may proceed is set by the implementation.
    ''' </summary>
    Function ValidateBeforeMove() As String
    ''' <summary>
    ''' Takes twenty parameters for donor, revenue and receipt types, payment and card details,
    ''' amounts and flags, and returns only a Boolean. Go by the declared types rather than the
    ''' prefixes: StrCCIssuerNumber is an Integer, StrCCStartDate is a Date, the dbl amounts are
    ''' Decimal and lngDonorSubCustomerid is a Long.
    ''' </summary>
    Function CreateReceipt(ByVal strDonorMasterCustomerId As String, ByVal lngDonorSubCustomerid As Long, ByVal StrRevenueType As String, ByVal strReceiptTypeCode As String, ByVal strPaymentType As String, ByVal strDonorParty As String, ByVal dblTransactionAmount As Decimal, ByVal bolNationalRevenue As Boolean, ByVal bolDepositatNational As Boolean, ByVal strCCReference As String, ByVal strCCName As String, ByVal dtCCExpirationDate As Date, ByVal strCvv2Number As String, ByVal StrCCIssuerNumber As Integer, ByVal StrCCStartDate As Date, ByVal strReceiptNote As String, ByVal strOrderNote As String, ByVal dblPledgeAmount As Decimal, ByVal boolCreatePaymentSchedule As Boolean, ByVal boolNoDonorInfo As Boolean) As Boolean
  End Interface
End Namespace

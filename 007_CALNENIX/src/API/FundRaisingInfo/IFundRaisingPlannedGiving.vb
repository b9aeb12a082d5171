' Describes a planned gift for one customer: plan type and status, principal, cost basis and
' rates, payout frequency and term, key dates, beneficiaries, executor contact details, and a set
' of income, deduction and depreciation amounts. People are named in three ways. The donor and the
' planned giving professional each use a master and sub customer id pair with a read-only
' ICustomer. Staff uses StaffUserId with a read-only security user under Staff, beside a free-text
' StaffAssigned. Campaign, Fund and Appeal are ICode values here, each with a String form and a
' read-only Info object.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingPlannedGiving classes implement.
  ''' </summary>
  Public Interface IFundRaisingPlannedGiving
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' Together with SubCustomerId below, names the donor that PlannedGivingCustomer returns.
    ''' </summary>
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property PlanTypeCode() As CALNENIX.API.Core.ICode
    Property PlanTypeCodeString() As String
    Property Description() As String
    Property PrincipalAmount() As Decimal
    Property CostBasis() As Decimal
    ''' <summary>
    ''' Rates and percentages here are plain Decimals; the contract fixes no unit or range for any
    ''' of them.
    ''' </summary>
    Property InterestRate() As Decimal
    Property PayoutRate() As Decimal
    Property AssetTypeCode() As CALNENIX.API.Core.ICode
    Property AssetTypeCodeString() As String
    Property PayoutFrequencyCode() As CALNENIX.API.Core.ICode
    Property PayoutFrequencyCodeString() As String
    Property TermsInYears() As Integer
    ''' <summary>
    ''' Date is a value type, so none of the dates on this record can be Nothing, and an unset one
    ''' holds the type's default value.
    ''' </summary>
    Property FirstPaymentDate() As Date
    Property PlanStatusCode() As CALNENIX.API.Core.ICode
    Property PlanStatusCodeString() As String
    Property PlanStatusDate() As Date
    Property RecordCreationDate() As Date
    Property TransferDate() As Date
    Property ValuationDate() As Date
    Property Trustee() As String
    Property StaffAssigned() As String
    Property Beneficiary1() As String
    Property Beneficiary2() As String
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property PlanId() As String
    Property Campaign() As CALNENIX.API.Core.ICode
    Property CampaignString() As String
    Property Fund() As CALNENIX.API.Core.ICode
    Property FundString() As String
    Property Appeal() As CALNENIX.API.Core.ICode
    Property AppealString() As String
    ReadOnly Property PlannedGivingCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    Property ExecutorName() As String
    Property ExecutorPhone() As String
    Property ExecutorFax() As String
    Property ExecutorEmailAddress() As String
    ''' <summary>
    ''' Every amount from here down to SalvageValueAmount has a setter, so nothing in the contract
    ''' marks any of them as derived from the others.
    ''' </summary>
    Property CharitableDeductionAmount() As Decimal
    Property AnnualPaymentAmount() As Decimal
    Property TaxFreePortionAmount() As Decimal
    Property OrdinaryIncomeAmount() As Decimal
    Property Beneficiary1BirthDate() As Date
    Property Beneficiary2BirthDate() As Date
    Property AnnualIncomeAmount() As Decimal
    Property FundRateOfReturnPct() As Decimal
    Property AnnuityRatePct() As Decimal
    Property DepreciableValueAmount() As Decimal
    Property UsefulLifeInYears() As Integer
    Property SalvageValueAmount() As Decimal
    Property PlannedGivingProfessionalMasterCustomerId() As String
    Property PlannedGivingProfessionalSubCustomerId() As Integer
    Property PlannedGivingProfessionalName() As String
    ''' <summary>
    ''' A user id kept apart from the free-text StaffAssigned; Staff below returns the matching
    ''' security user type.
    ''' </summary>
    Property StaffUserId() As String
    ReadOnly Property PlannedGivingProfessionalCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property Staff() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser
    ReadOnly Property Activities() As CALNENIX.API.CustomerInfo.ICustomerActivities
    Property DonorDeathDate() As Date
    ReadOnly Property FundInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund
    ReadOnly Property AppealInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal
    ReadOnly Property CampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign
    Property ExecutorAddress() As String
  End Interface
End Namespace

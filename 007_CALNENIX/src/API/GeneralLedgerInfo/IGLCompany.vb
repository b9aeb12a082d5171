' Defines a general ledger company keyed by organization and company number, with a name, a unit
' and read-only audit fields. It has read-only links to its accounts, intercompany accounts, sales
' and VAT taxes, EFT info, organization and organization unit.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLCompany classes implement.
  ''' </summary>
  Public Interface IGLCompany
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property CompanyNumber() As String
    Property CompanyName() As String
    Property OrganizationUnitId() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property AccountMasters() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters
    ReadOnly Property IntercompanyAccounts() As CALNENIX.API.GeneralLedgerInfo.IGLIntercompanyAccounts
    ReadOnly Property OrderSalesTaxes() As CALNENIX.API.OrderInfo.IOrderSalesTaxes
    ReadOnly Property OrderVATTaxes() As CALNENIX.API.OrderInfo.IOrderVATTaxes
    ReadOnly Property ApplicationEftInfoList() As CALNENIX.API.ApplicationInfo.IApplicationEftInfoList
    ReadOnly Property OrganizationInfo() As CALNENIX.API.ApplicationInfo.IApplicationOrganization
    ReadOnly Property OrganizationUnitInfo() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit
    ''' <summary>
    ''' FGLCompanies returns an ICodeList, not a collection of IGLCompany.
    ''' </summary>
    ReadOnly Property FGLCompanies() As CALNENIX.API.Core.ICodeList
    ''' <summary>
    ''' AccountMasters and AccountsForCompany both return IGLAccountMasters, and
    ''' IsAccountExistsForCompany is a read-only Boolean.
    ''' </summary>
    ReadOnly Property AccountsForCompany() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters
    ReadOnly Property IsAccountExistsForCompany() As Boolean
  End Interface
End Namespace

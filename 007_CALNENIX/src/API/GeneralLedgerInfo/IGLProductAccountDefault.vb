' Declares the default general-ledger accounts for one organization, organization unit and
' subsystem. Thirteen accounts are settable as ICode values, and twelve of them also as Strings.
' Thirteen read-only IGLAccountMaster properties sit beside them. The audit fields and
' ConcurrencyId are read-only.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLProductAccountDefault classes implement.
  ''' </summary>
  Public Interface IGLProductAccountDefault
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have getters only here, so no
    ''' caller working through this interface can set them.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ''' <summary>
    ''' Date is a value type, so AddedOn and ChangedOn can never be Nothing, even on a row that has
    ''' not been saved.
    ''' </summary>
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Subsystem is the third key beside OrganizationId and OrganizationUnitId.
    ''' IGLProductAccountDefaults.Fill takes the same three values, but receives Subsystem as a
    ''' plain String.
    ''' </summary>
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property CancellationAccount() As CALNENIX.API.Core.ICode
    Property DeferredDiscountAccount() As CALNENIX.API.Core.ICode
    Property DeferredShippingAccount() As CALNENIX.API.Core.ICode
    Property DiscountAccount() As CALNENIX.API.Core.ICode
    Property FundRaisingAssetAccount() As CALNENIX.API.Core.ICode
    Property InKindExpenseAccount() As CALNENIX.API.Core.ICode
    Property SpaceCreditAccount() As CALNENIX.API.Core.ICode
    Property AgencyDeferredDiscAccount() As CALNENIX.API.Core.ICode
    Property AgencyDiscAccount() As CALNENIX.API.Core.ICode
    Property ARAccount() As CALNENIX.API.Core.ICode
    Property PPLAccount() As CALNENIX.API.Core.ICode
    Property WriteoffAccount() As CALNENIX.API.Core.ICode
    Property TradeForServicesAccount() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' The Info properties are read-only, so the account a row points at is chosen through its
    ''' ICode or String property rather than by assigning an IGLAccountMaster.
    ''' </summary>
    ReadOnly Property ArAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    ReadOnly Property PplAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    ReadOnly Property WriteoffAcountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    ReadOnly Property CancellationAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    ReadOnly Property DiscountAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    ReadOnly Property DeferredDiscountAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    ReadOnly Property AgencyDiscAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    ReadOnly Property AgencydeferredDiscAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    ReadOnly Property DeferredShippingAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    ReadOnly Property TradeForServicesAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    ReadOnly Property SpaceCreditAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    ReadOnly Property FndAssetAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    ReadOnly Property InKindExpenseAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    ''' <summary>
    ''' These String properties sit alongside the ICode ones for the same accounts.
    ''' DeferredShippingAccount has no String counterpart, so it can be set only as an ICode.
    ''' </summary>
    Property ARAccountString As String
    Property AgencyDeferredDiscAccountString As String
    Property AgencyDiscAccountString As String
    Property PPLAccountString As String
    Property CancellationAccountString As String
    Property DeferredDiscountAccountString As String
    Property DiscountAccountString As String
    Property FundRaisingAssetAccountString As String
    Property InKindExpenseAccountString As String
    Property SpaceCreditAccountString As String
    Property TradeForServicesAccountString As String
    Property WriteoffAccountString As String
  End Interface
End Namespace

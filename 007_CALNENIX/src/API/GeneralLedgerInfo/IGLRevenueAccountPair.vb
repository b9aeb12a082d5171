' Declares a revenue account paired with a deferred account, each with its own company account,
' for one organization, organization unit and subsystem. Every account and the subsystem is
' settable both as an ICode and as a String. Only the revenue and deferred accounts have
' IGLAccountMaster lookups.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLRevenueAccountPair classes implement.
  ''' </summary>
  Public Interface IGLRevenueAccountPair
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property DeferredAccount() As CALNENIX.API.Core.ICode
    Property DeferredAccountString() As String
    Property DeferredCompanyAccount() As CALNENIX.API.Core.ICode
    Property DeferredCompanyAccountString() As String
    Property RevenueAccount() As CALNENIX.API.Core.ICode
    Property RevenueAccountString() As String
    Property RevenueCompanyAccount() As CALNENIX.API.Core.ICode
    Property RevenueCompanyAccountString() As String
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property SubsystemString() As String
    ReadOnly Property RevenueAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    ReadOnly Property DeferredAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    ''' <summary>
    ''' SystemDefaultFlag and ActiveFlag are plain Booleans, so neither has a third, unset value.
    ''' </summary>
    Property SystemDefaultFlag() As Boolean
    Property ActiveFlag() As Boolean
  End Interface
End Namespace

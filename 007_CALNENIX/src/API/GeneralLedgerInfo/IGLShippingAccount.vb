' Declares a shipping account row keyed by organization, organization unit, ship-via code, company
' and subsystem. It carries an effective date range, a deferred shipping account, a shipping
' revenue account and a packing-slip grouping code, each code exposed as an ICode and a String.
' Audit members come from IAddedBy and IChangedBy instead of being declared here.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLShippingAccount classes implement.
  ''' </summary>
  Public Interface IGLShippingAccount
    Inherits CALNENIX.API.Core.IBusinessObject, CALNENIX.API.GeneralLedgerInfo.IAddedBy, CALNENIX.API.GeneralLedgerInfo.IChangedBy
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ShipViaCode() As CALNENIX.API.Core.ICode
    Property ShipViaCodeString() As String
    ''' <summary>
    ''' EffectiveBeginDate and EffectiveEndDate are Date values, which cannot be Nothing, so an open
    ''' end to the range cannot be expressed as Nothing.
    ''' </summary>
    Property EffectiveBeginDate() As Date
    Property EffectiveEndDate() As Date
    Property CompanyNumber() As CALNENIX.API.Core.ICode
    Property CompanyNumberString() As String
    Property DeferredShippingAccount() As CALNENIX.API.Core.ICode
    Property DeferredShippingAccountString() As String
    Property ShippingRevenueAccount() As CALNENIX.API.Core.ICode
    Property ShippingRevenueAccountString() As String
    ReadOnly Property DeferredShippingAccountinfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    ReadOnly Property ShippingRevenueAccountinfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property SubsystemString() As String
    Property PackingSlipGroupByCode() As CALNENIX.API.Core.ICode
    Property PackingSlipGroupByCodeString() As String
  End Interface
End Namespace

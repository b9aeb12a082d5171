' Defines a pair of general ledger accounts, ARAccount and PPLAccount, kept per organization,
' unit, company, subsystem and purpose. It has read-only audit fields and a read-only
' IGLAccountMaster lookup for each account.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLARAccountPair classes implement.
  ''' </summary>
  Public Interface IGLARAccountPair
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property Purpose() As String
    ''' <summary>
    ''' CompanyNumber, ARAccount, PPLAccount and Subsystem are ICode values, while Purpose is a
    ''' plain String.
    ''' </summary>
    Property CompanyNumber() As CALNENIX.API.Core.ICode
    Property ARAccount() As CALNENIX.API.Core.ICode
    Property PPLAccount() As CALNENIX.API.Core.ICode
    ReadOnly Property ARAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    ReadOnly Property PPLAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    Property Subsystem() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Only the PPL account has a String twin; ARAccount can be set through its ICode alone.
    ''' </summary>
    Property PPLAccountString() As String
  End Interface
End Namespace

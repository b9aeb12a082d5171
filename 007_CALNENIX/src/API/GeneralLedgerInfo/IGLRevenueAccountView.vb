' Declares a row that describes a revenue and deferred account pair, with their descriptions and
' company numbers. Accounts and subsystem are plain Strings here rather than ICode values.
' ActiveFlag is the only member with a setter.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLRevenueAccountView classes implement.
  ''' </summary>
  Public Interface IGLRevenueAccountView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property Subsystem() As String
    ReadOnly Property RevenueAccount() As String
    ReadOnly Property RevAccountDescription() As String
    ReadOnly Property RevCompanyNumber() As String
    ReadOnly Property DeferredAccount() As String
    ReadOnly Property DefinitionAccountDescription() As String
    ReadOnly Property DefinitionCompanyNumber() As String
    Property ActiveFlag() As Boolean
  End Interface
End Namespace

Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' Named by the business objects' signatures; no class implements it yet.
  ''' </summary>
  Public Interface IGLSystemAccount
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace

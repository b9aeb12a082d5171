Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLCashAccountView classes implement.
  ''' </summary>
  Public Interface IGLCashAccountView
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace

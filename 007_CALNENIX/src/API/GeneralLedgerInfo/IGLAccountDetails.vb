Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLAccountDetails classes implement.
  ''' </summary>
  Public Interface IGLAccountDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function AddNew() As CALNENIX.API.GeneralLedgerInfo.IGLAccountDetail
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.GeneralLedgerInfo.IGLAccountDetail
  End Interface
End Namespace

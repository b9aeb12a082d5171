' Declares the typed collection of IGLShippingAccount rows. It has no Fill of its own.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLShippingAccounts classes implement.
  ''' </summary>
  Public Interface IGLShippingAccounts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base Item, so shipping(i) returns IGLShippingAccount without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.GeneralLedgerInfo.IGLShippingAccount
    Overloads Function Add(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLShippingAccount) As Integer
    Overloads Function AddNew() As CALNENIX.API.GeneralLedgerInfo.IGLShippingAccount
    Function CreateNew() As CALNENIX.API.GeneralLedgerInfo.IGLShippingAccount
    Overloads Sub Remove(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLShippingAccount)
  End Interface
End Namespace

' Typed collection contract for ICreditCardPCChargeTransaction records. Item is shadowed to return
' the typed record, and Add, AddNew and Remove are overloaded with typed signatures next to the
' inherited members. CreateNew hands back a typed instance.
Namespace API.CreditCardInfo
  ''' <summary>
  ''' The members that the CreditCardPCChargeTransactions classes implement.
  ''' </summary>
  Public Interface ICreditCardPCChargeTransactions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction
    Overloads Function Add(ByVal Item As CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction) As Integer
    Overloads Function AddNew() As CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction
    Function CreateNew() As CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CreditCardInfo.ICreditCardPCChargeTransaction)
  End Interface
End Namespace

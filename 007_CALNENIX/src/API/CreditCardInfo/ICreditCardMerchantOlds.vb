' Typed collection contract for ICreditCardMerchantOld records, with a shadowed Item indexer and
' typed Add, AddNew, CreateNew and Remove. ICreditCardMerchantOld declares no members of its own,
' so a typed item offers only what IBusinessObject offers.
Namespace API.CreditCardInfo
  ''' <summary>
  ''' The members that the CreditCardMerchantOlds classes implement.
  ''' </summary>
  Public Interface ICreditCardMerchantOlds
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CreditCardInfo.ICreditCardMerchantOld
    Overloads Function Add(ByVal Item As CALNENIX.API.CreditCardInfo.ICreditCardMerchantOld) As Integer
    Overloads Function AddNew() As CALNENIX.API.CreditCardInfo.ICreditCardMerchantOld
    Function CreateNew() As CALNENIX.API.CreditCardInfo.ICreditCardMerchantOld
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CreditCardInfo.ICreditCardMerchantOld)
  End Interface
End Namespace

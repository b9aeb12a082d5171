' Typed collection contract for customer credit cards, narrowing the base indexer and add and
' remove members to ICustomerCreditCard.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCreditCards classes implement.
  ''' </summary>
  Public Interface ICustomerCreditCards
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item, so indexing returns ICustomerCreditCard.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerCreditCard
    Overloads Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerCreditCard) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerCreditCard
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerCreditCard
    Overloads Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerCreditCard)
  End Interface
End Namespace

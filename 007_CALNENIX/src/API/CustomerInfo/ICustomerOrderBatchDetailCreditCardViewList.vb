' Declares a typed collection of batch detail credit card views. Its default Item indexer shadows
' the base one to return the typed view, and Add, AddNew and Remove are overloaded for that type;
' it declares no CreateNew.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerOrderBatchDetailCreditCardViewList classes implement.
  ''' </summary>
  Public Interface ICustomerOrderBatchDetailCreditCardViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView)
  End Interface
End Namespace

' Typed collection contract for credit info records, narrowing the base indexer and add and remove
' members to ICustomerCreditInfo.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCreditInfoList classes implement.
  ''' </summary>
  Public Interface ICustomerCreditInfoList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item, so indexing returns ICustomerCreditInfo.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerCreditInfo
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerCreditInfo) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerCreditInfo
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerCreditInfo
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerCreditInfo)
  End Interface
End Namespace

' Typed collection contract for customer communications, replacing the base indexer and add and
' remove members with versions that take and return ICustomerCommunication.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCommunications classes implement.
  ''' </summary>
  Public Interface ICustomerCommunications
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item, so indexing yields the typed communication directly.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerCommunication
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerCommunication) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerCommunication
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerCommunication
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerCommunication)
  End Interface
End Namespace

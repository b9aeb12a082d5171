' Typed collection contract for communication history entries, narrowing the base collection's add
' and remove members to ICustomerCommunicationHistory.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCommunicationHistories classes implement.
  ''' </summary>
  Public Interface ICustomerCommunicationHistories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Overloads keeps the base Add reachable alongside this typed one.
    ''' </summary>
    Overloads Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory
    Overloads Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory)
  End Interface
End Namespace

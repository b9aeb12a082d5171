' Declares a typed collection of customer opt-ins with a shadowed indexer and typed Add, AddNew,
' CreateNew and Remove. Fill is keyed by a single opt-in id. CreateCustomerOptIn takes an
' unsubscribed options list and returns a Boolean.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerOptIns classes implement.
  ''' </summary>
  Public Interface ICustomerOptIns
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Function CreateCustomerOptIn(ByVal oUnsubscribedOptionsList As CALNENIX.API.Core.IUnSubscribedOptionsList) As Boolean
    Function GetDefaultCommunicationMethodForCustomer(ByVal MasterCustomerId As String, ByVal SubCustomerID As Integer) As String
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerOptIn
    Overloads Sub Fill(ByVal CustomerOptInId As Int64)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerOptIn) As Int32
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerOptIn
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerOptIn
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerOptIn)
    ''' <summary>
    ''' This option list is held as a plain DataSet rather than a typed collection.
    ''' </summary>
    Property CustomerDeliveryMethodOptionList() As DataSet
    ReadOnly Property DefaultCommunicationMethod() As String
  End Interface
End Namespace

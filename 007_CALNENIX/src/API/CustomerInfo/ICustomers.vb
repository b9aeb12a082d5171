Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the Customers classes implement.
  ''' </summary>
  Public Interface ICustomers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomer
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomer) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomer
    Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomer
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomer)
    ReadOnly Property FieldsInvolvedInCustomerDuplicateCheck() As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctionDetails
    Function CreateNewSubCustomer(ByVal MasterCustomerId As String) As CALNENIX.API.CustomerInfo.ICustomer
    Function GetPotentialMatchCustomers(ByVal LastName As String, ByVal FirstName As String, ByVal Email As String, ByVal State As String, ByVal City As String, ByVal FormattedAddress As String) As String()
    Function SSODeleteDuplicateCustomers(ByVal TrsJobId As Long, ByVal Customers() As Tuple(Of String, Integer), Optional ByVal RetainedCustomer As CALNENIX.API.CustomerInfo.ICustomer = Nothing) As Boolean
  End Interface
End Namespace

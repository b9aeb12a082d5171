' Typed collection of ICustomerBalanceInfo items with a Fill taking the four customer and
' organization fields that ICustomerBalanceInfo lists first.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerBalanceInfoList classes implement.
  ''' </summary>
  Public Interface ICustomerBalanceInfoList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerBalanceInfo
    ''' <summary>
    ''' Parameter names and types match MasterCustomerId, SubCustomerId, OrganizationId and
    ''' OrganizationUnitId on ICustomerBalanceInfo.
    ''' </summary>
    Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal OrganizationId As String, ByVal OrganizationUnitId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerBalanceInfo) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerBalanceInfo
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerBalanceInfo
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerBalanceInfo)
  End Interface
End Namespace

' Typed collection of ICustomerAppearanceView items that adds a Fill taking customer ids, a
' product id and a table name.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAppearanceViewList classes implement.
  ''' </summary>
  Public Interface ICustomerAppearanceViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerAppearanceView
    ''' <summary>
    ''' Parameter names and types match MasterCustomerId, SubCustomerId, ProductId and TableName on
    ''' ICustomerAppearanceView, with Long being Int64.
    ''' </summary>
    Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal ProductId As Long, ByVal TableName As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAppearanceView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerAppearanceView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerAppearanceView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAppearanceView)
  End Interface
End Namespace

' Declares the typed collection of ICustomerProductRelationshipsView items, with indexing, add,
' create and remove over the base collection.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerProductRelationshipsViewList classes implement.
  ''' </summary>
  Public Interface ICustomerProductRelationshipsViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsView
    ''' <summary>
    ''' Fill filters by customer ids, a Long product id and the relation code as a String, whereas
    ''' each item returns CusrelationCode as an ICode.
    ''' </summary>
    Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal ProductId As Long, ByVal CusrelationCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsView)
  End Interface
End Namespace

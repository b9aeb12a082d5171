' Declares a typed list of household views. Fill is keyed by a master and sub customer id, and the
' default Item indexer shadows the base one so indexing returns ICustomerHouseholdView. Add,
' AddNew, CreateNew and Remove work on that same typed item.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerHouseholdViewList classes implement.
  ''' </summary>
  Public Interface ICustomerHouseholdViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerHouseholdView
    Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerHouseholdView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerHouseholdView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerHouseholdView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerHouseholdView)
  End Interface
End Namespace

' Declares the typed collection of ICustomerPrimarySearchGroupView items, with indexing, add,
' create and remove but no Fill.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerPrimarySearchGroupViewList classes implement.
  ''' </summary>
  Public Interface ICustomerPrimarySearchGroupViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' The index parameter omits ByVal, which VB treats the same as ByVal. Shadows makes
    ''' collection(i) return the typed view.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView)
  End Interface
End Namespace

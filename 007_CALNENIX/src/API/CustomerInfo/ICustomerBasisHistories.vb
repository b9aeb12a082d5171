' Typed collection of ICustomerBasisHistory items with a Fill taking customer ids, basis category,
' start date and organization.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerBasisHistories classes implement.
  ''' </summary>
  Public Interface ICustomerBasisHistories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerBasisHistory
    ''' <summary>
    ''' BasisCategoryCode arrives as a String here, while the element exposes it as ICode plus
    ''' BasisCategoryCodeString; parameters without ByVal are still passed by value.
    ''' </summary>
    Overloads Sub Fill(MasterCustomerId As String, SubCustomerId As Integer, BasisCategoryCode As String, StartDate As Date, OrganizationId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerBasisHistory) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerBasisHistory
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerBasisHistory
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerBasisHistory)
  End Interface
End Namespace

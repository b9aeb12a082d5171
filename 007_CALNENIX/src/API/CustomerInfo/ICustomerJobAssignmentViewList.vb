' Declares a typed collection of customer job assignment views. Its Add, AddNew, CreateNew and
' Remove take or return ICustomerJobAssignmentView rather than the base collection's type.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerJobAssignmentViewList classes implement.
  ''' </summary>
  Public Interface ICustomerJobAssignmentViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerJobAssignmentView)
  End Interface
End Namespace

' A typed collection of volunteer evaluations that adds element-typed Add, AddNew and CreateNew to
' the base business-object collection.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerVolunteerEvaluations classes implement.
  ''' </summary>
  Public Interface ICustomerVolunteerEvaluations
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerVolunteerEvaluation) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerEvaluation
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerEvaluation
  End Interface
End Namespace

Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerVolunteerInterest classes implement.
  ''' </summary>
  Public Interface ICustomerVolunteerInterest
    Inherits CALNENIX.API.Core.IBusinessObject
    Property InterestCategoryCodeString() As String
    Property InterestCategorySubcodeString() As String
  End Interface
End Namespace

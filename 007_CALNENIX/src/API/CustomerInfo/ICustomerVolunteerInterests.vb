' A typed collection of volunteer interests. Its Fill takes a customer id pair plus an interest
' category code and subcode.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerVolunteerInterests classes implement.
  ''' </summary>
  Public Interface ICustomerVolunteerInterests
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' The lowercase integer is the same type as Integer, since VB keywords are case-insensitive.
    ''' </summary>
    Overloads Sub Fill(MasterCustomerId As String, SubCustomerId As integer, InterestCategoryCode As String, InterestCategorySubcode As String)
    Overloads Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerVolunteerInterest) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerInterest
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerInterest
    Overloads Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerVolunteerInterest)
  End Interface
End Namespace

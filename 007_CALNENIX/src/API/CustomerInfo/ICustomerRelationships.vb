' Declares the typed collection of ICustomerRelationship items. It adds corporate relationship
' creation, a validation pass over new or modified items, and a settable flag named
' CanFireOnPrimaryEmployementChange.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerRelationships classes implement.
  ''' </summary>
  Public Interface ICustomerRelationships
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerRelationship) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerRelationship
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerRelationship
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerRelationship)
    Property CanFireOnPrimaryEmployementChange() As Boolean
    Overloads Function CreateCorporateRelationship(ByVal EmployeeCustomerID As String, ByVal EmployeeSubCustomerID As Integer, ByVal EmployerCustomerID As String, ByVal EmployerSubCustomerID As Integer) As Boolean
    ''' <summary>
    ''' The second overload adds IsEntryAutoCreated, matching the settable flag of that name on each
    ''' relationship. Both overloads take the employee ids first, then the employer ids, and return
    ''' a Boolean.
    ''' </summary>
    Overloads Function CreateCorporateRelationship(ByVal EmployeeCustomerID As String, ByVal EmployeeSubCustomerID As Integer, ByVal EmployerCustomerID As String, ByVal EmployerSubCustomerID As Integer, ByVal IsEntryAutoCreated As Boolean) As Boolean
    ''' <summary>
    ''' Returns a Boolean; this contract does not declare which items count as new or modified.
    ''' </summary>
    Function ValidateNewOrModifiedItems() As Boolean
    Default Shadows ReadOnly Property Item(ByVal index As Integer) As CALNENIX.API.CustomerInfo.ICustomerRelationship
  End Interface
End Namespace

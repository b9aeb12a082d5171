' Typed collection of ICustomerCE items with a Fill taking customer ids, program, related event
' and organization.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCEs classes implement.
  ''' </summary>
  Public Interface ICustomerCEs
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerCE
    ''' <summary>
    ''' CEProgram and RelatedEvent are passed as String, matching the element's CEProgramString and
    ''' RelatedEventString rather than its ICode properties.
    ''' </summary>
    Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal CEProgram As String, ByVal RelatedEvent As String, ByVal OrganizationId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerCE) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerCE
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerCE
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerCE)
  End Interface
End Namespace

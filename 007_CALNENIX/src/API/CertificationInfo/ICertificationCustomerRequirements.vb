' Declares the typed collection of ICertificationCustomerRequirement items, the type that
' ICertificationRequirement.CustomerRequirements returns.
Namespace API.CertificationInfo
  ''' <summary>
  ''' The members that the CertificationCustomerRequirements classes implement.
  ''' </summary>
  Public Interface ICertificationCustomerRequirements
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default lets callers write list(i) and get the typed element directly.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirement
    ''' <summary>
    ''' CertificationCode and RequirementId are passed as Strings although the element exposes them
    ''' as ICode, so callers supply the string form. Unlike the detail collection's Fill, no
    ''' OptionNumber is taken.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal CertificationCode As String, ByVal RequirementId As String, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal ApplicationDate As Date)
    Overloads Function Add(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirement) As Integer
    Overloads Function AddNew() As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirement
    Function CreateNew() As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirement
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirement)
  End Interface
End Namespace

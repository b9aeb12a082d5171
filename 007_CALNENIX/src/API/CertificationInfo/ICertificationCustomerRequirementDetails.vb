' Declares the typed collection of customer requirement detail records, with indexed access, keyed
' loading, and add, create and remove operations.
Namespace API.CertificationInfo
  ''' <summary>
  ''' The members that the CertificationCustomerRequirementDetails classes implement.
  ''' </summary>
  Public Interface ICertificationCustomerRequirementDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail
    ''' <summary>
    ''' Fill takes eight key values. OptionNumber and SubCustomerId are Int32, the same type as the
    ''' element's Integer properties, and DateTime is the same as Date, so element values can be
    ''' passed straight through.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal CertificationCode As String, ByVal RequirementId As String, ByVal OptionNumber As Int32, ByVal MasterCustomerId As String, ByVal SubCustomerId As Int32, ByVal ApplicationDate As DateTime)
    Overloads Function Add(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail
    Function CreateNew() As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail)
  End Interface
End Namespace

' Declares the typed collection of ICertificationRequirementDetail items, the type that
' ICertificationRequirement.Details returns.
Namespace API.CertificationInfo
  ''' <summary>
  ''' The members that the CertificationRequirementDetails classes implement.
  ''' </summary>
  Public Interface ICertificationRequirementDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CertificationInfo.ICertificationRequirementDetail
    ''' <summary>
    ''' Fill takes the five values the element exposes as OrganizationId, OrganizationUnitId,
    ''' CertificationCode, RequirementId and OptionNumber. The types match, so a loaded element's
    ''' fields can be fed back in.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal CertificationCode As String, ByVal RequirementId As String, ByVal OptionNumber As Integer)
    Overloads Function Add(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationRequirementDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.CertificationInfo.ICertificationRequirementDetail
    Function CreateNew() As CALNENIX.API.CertificationInfo.ICertificationRequirementDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationRequirementDetail)
  End Interface
End Namespace

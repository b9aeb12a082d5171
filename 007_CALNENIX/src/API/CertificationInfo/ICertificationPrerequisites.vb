' Declares the typed collection of ICertificationPrerequisite items, the type returned by
' ICertificationRequirement.Prerequisites.
Namespace API.CertificationInfo
  ''' <summary>
  ''' The members that the CertificationPrerequisites classes implement.
  ''' </summary>
  Public Interface ICertificationPrerequisites
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Int32 here is the same type as the Integer index used by the sibling collections.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Int32) As CALNENIX.API.CertificationInfo.ICertificationPrerequisite
    ''' <summary>
    ''' Fill takes five Strings. The first four are the same values
    ''' ICertificationRequirementDetails.Fill begins with, and the fifth matches the element's
    ''' PrerequisiteRequirementId.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal CertificationCode As String, ByVal RequirementId As String, ByVal PrerequisiteRequirementId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationPrerequisite) As Integer
    Overloads Function AddNew() As CALNENIX.API.CertificationInfo.ICertificationPrerequisite
    Function CreateNew() As CALNENIX.API.CertificationInfo.ICertificationPrerequisite
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationPrerequisite)
  End Interface
End Namespace

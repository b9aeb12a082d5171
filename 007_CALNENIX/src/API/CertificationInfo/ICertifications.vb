' Declares the typed collection of ICertification items, loadable by organization, unit and
' certification code.
Namespace API.CertificationInfo
  ''' <summary>
  ''' The members that the Certifications classes implement.
  ''' </summary>
  Public Interface ICertifications
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CertificationInfo.ICertification
    ''' <summary>
    ''' All three Fill keys are Strings, so the certification code is passed in string form rather
    ''' than as an ICode.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal CertificationCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.CertificationInfo.ICertification) As Integer
    Overloads Function AddNew() As CALNENIX.API.CertificationInfo.ICertification
    Function CreateNew() As CALNENIX.API.CertificationInfo.ICertification
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CertificationInfo.ICertification)
  End Interface
End Namespace

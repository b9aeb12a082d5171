' Declares the typed collection contract for customer certification records: indexed read, loading
' by key, and adding, creating and removing ICertificationCustomerCertification items.
Namespace API.CertificationInfo
  ''' <summary>
  ''' The members that the CertificationCustomerCertifications classes implement.
  ''' </summary>
  Public Interface ICertificationCustomerCertifications
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base collection's Item by name, so coll(0) returns the typed element
    ''' without a cast; Default is what allows that bare-index form.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CertificationInfo.ICertificationCustomerCertification
    ''' <summary>
    ''' Int32 and Integer are the same type in VB, as are DateTime and Date, so these parameters
    ''' need no conversion.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal CertificationCode As String, ByVal MasterCustomerId As String, ByVal SubCustomerId As Int32, ByVal ApplicationDate As DateTime)
    Overloads Function Add(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationCustomerCertification) As Integer
    Overloads Function AddNew() As CALNENIX.API.CertificationInfo.ICertificationCustomerCertification
    Function CreateNew() As CALNENIX.API.CertificationInfo.ICertificationCustomerCertification
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationCustomerCertification)
  End Interface
End Namespace

Namespace API.CertificationInfo
  ''' <summary>
  ''' The members that the CertificationCustomerCertificationRelatedDocument classes implement.
  ''' </summary>
  Public Interface ICertificationCustomerCertificationRelatedDocument
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace

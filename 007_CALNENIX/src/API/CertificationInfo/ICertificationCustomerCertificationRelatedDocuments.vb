Namespace API.CertificationInfo
  ''' <summary>
  ''' The members that the CertificationCustomerCertificationRelatedDocuments classes implement.
  ''' </summary>
  Public Interface ICertificationCustomerCertificationRelatedDocuments
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

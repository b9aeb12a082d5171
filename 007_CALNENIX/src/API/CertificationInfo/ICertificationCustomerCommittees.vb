Namespace API.CertificationInfo
  ''' <summary>
  ''' The members that the CertificationCustomerCommittees classes implement.
  ''' </summary>
  Public Interface ICertificationCustomerCommittees
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

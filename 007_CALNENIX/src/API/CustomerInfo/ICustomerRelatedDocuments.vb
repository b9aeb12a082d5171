Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerRelatedDocuments classes implement.
  ''' </summary>
  Public Interface ICustomerRelatedDocuments
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

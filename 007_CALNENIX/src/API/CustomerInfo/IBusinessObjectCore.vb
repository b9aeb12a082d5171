Namespace API.CustomerInfo
  ''' <summary>
  ''' Members that CustomerScoreInfo implements under this name; ICustomerScoreInfo inherits it.
  ''' </summary>
  Public Interface IBusinessObjectCore
    Inherits CALNENIX.API.Core.IBusinessObject
    Overloads ReadOnly Property ContainerType() As Type
  End Interface
End Namespace

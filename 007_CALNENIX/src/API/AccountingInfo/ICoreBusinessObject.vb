Namespace API.AccountingInfo
  ''' <summary>
  ''' Members that ARBatch implements under this name; IARBatch inherits it.
  ''' </summary>
  Public Interface ICoreBusinessObject
    Inherits CALNENIX.API.Core.IBusinessObject
    Overloads ReadOnly Property ContainerType() As Type
  End Interface
End Namespace

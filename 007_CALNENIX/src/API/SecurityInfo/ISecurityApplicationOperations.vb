Namespace API.SecurityInfo
  ''' <summary>
  ''' The members that the SecurityApplicationOperations classes implement.
  ''' </summary>
  Public Interface ISecurityApplicationOperations
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Function CreateNew() As CALNENIX.API.SecurityInfo.ISecurityApplicationOperation
  End Interface
End Namespace

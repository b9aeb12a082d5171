' Typed collection of IFar610Master rows, with typed indexing, add, create and remove.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the Far610Masters classes implement.
  ''' </summary>
  Public Interface IFar610Masters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base indexer, so masters(i) returns an IFar610Master.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IFar610Master
    Overloads Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IFar610Master) As Integer
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IFar610Master
    Function CreateNew() As CALNENIX.API.AccountingInfo.IFar610Master
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IFar610Master)
  End Interface
End Namespace

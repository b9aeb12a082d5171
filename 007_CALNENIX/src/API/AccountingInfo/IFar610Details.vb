' Typed collection of IFar610Detail lines, which IFar610Master returns from its Details property.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the Far610Details classes implement.
  ''' </summary>
  Public Interface IFar610Details
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base indexer, so details(i) returns an IFar610Detail.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IFar610Detail
    Overloads Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IFar610Detail) As Integer
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IFar610Detail
    Function CreateNew() As CALNENIX.API.AccountingInfo.IFar610Detail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IFar610Detail)
  End Interface
End Namespace

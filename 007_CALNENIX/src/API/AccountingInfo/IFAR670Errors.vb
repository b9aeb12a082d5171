' Typed collection of IFAR670Error records, with typed indexing, add, create and remove.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the FAR670Errors classes implement.
  ''' </summary>
  Public Interface IFAR670Errors
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base indexer, so errors(i) returns an IFAR670Error.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IFAR670Error
    Overloads Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IFAR670Error) As Integer
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IFAR670Error
    Function CreateNew() As CALNENIX.API.AccountingInfo.IFAR670Error
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IFAR670Error)
  End Interface
End Namespace

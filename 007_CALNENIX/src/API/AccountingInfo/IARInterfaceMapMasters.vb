' Declares a typed collection of interface map headers. Its Shadows default Item returns
' IARInterfaceMapMaster, so indexing needs no cast, and Add, AddNew, CreateNew and Remove are
' typed the same way.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARInterfaceMapMasters classes implement.
  ''' </summary>
  Public Interface IARInterfaceMapMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.AccountingInfo.IARInterfaceMapMaster
    Overloads Function Add(Item As CALNENIX.API.AccountingInfo.IARInterfaceMapMaster) As Integer
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IARInterfaceMapMaster
    Function CreateNew() As CALNENIX.API.AccountingInfo.IARInterfaceMapMaster
    Overloads Sub Remove(Item As CALNENIX.API.AccountingInfo.IARInterfaceMapMaster)
  End Interface
End Namespace

' Typed collection of ILockBoxMap items with indexed access and typed Add, AddNew, CreateNew and
' Remove. Unlike most sibling collections, it declares no Fill overload of its own.
Namespace API.LockBoxInfo
  ''' <summary>
  ''' The members that the LockBoxMaps classes implement.
  ''' </summary>
  Public Interface ILockBoxMaps
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.LockBoxInfo.ILockBoxMap
    Overloads Function Add(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxMap) As Integer
    Overloads Function AddNew() As CALNENIX.API.LockBoxInfo.ILockBoxMap
    Function CreateNew() As CALNENIX.API.LockBoxInfo.ILockBoxMap
    Overloads Sub Remove(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxMap)
  End Interface
End Namespace

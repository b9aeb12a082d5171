' Typed collection of ILockBoxReceiptDist items, reached from a holding detail's ReceiptDists. It
' offers indexed access and typed Add, AddNew, CreateNew and Remove, but declares no Fill of its
' own.
Namespace API.LockBoxInfo
  ''' <summary>
  ''' The members that the LockBoxReceiptDists classes implement.
  ''' </summary>
  Public Interface ILockBoxReceiptDists
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.LockBoxInfo.ILockBoxReceiptDist
    Overloads Function Add(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxReceiptDist) As Integer
    Overloads Function AddNew() As CALNENIX.API.LockBoxInfo.ILockBoxReceiptDist
    Function CreateNew() As CALNENIX.API.LockBoxInfo.ILockBoxReceiptDist
    Overloads Sub Remove(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxReceiptDist)
  End Interface
End Namespace

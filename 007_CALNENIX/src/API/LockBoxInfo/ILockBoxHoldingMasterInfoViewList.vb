' Typed collection of ILockBoxHoldingMasterInfoView items. Add, AddNew, CreateNew and Remove are
' narrowed to that type. Overloads keeps any same-named members of IBusinessObjectCollection
' visible beside them rather than hiding them by name.
Namespace API.LockBoxInfo
  ''' <summary>
  ''' The members that the LockBoxHoldingMasterInfoViewList classes implement.
  ''' </summary>
  Public Interface ILockBoxHoldingMasterInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoView) As Integer
    Overloads Function AddNew() As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoView
    Function CreateNew() As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoView)
  End Interface
End Namespace

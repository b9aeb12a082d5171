' Typed collection of ILockBoxHoldingMaster items. Its Fill takes organization, unit, batch and
' file id, the same four key fields each master exposes.
Namespace API.LockBoxInfo
  ''' <summary>
  ''' The members that the LockBoxHoldingMasters classes implement.
  ''' </summary>
  Public Interface ILockBoxHoldingMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows replaces the base Item with one returning ILockBoxHoldingMaster, and Default allows
    ''' masters(i) indexing.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Batch As String, FileId As Int64)
    Overloads Function Add(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster) As Integer
    Overloads Function AddNew() As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster
    Function CreateNew() As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster
    Overloads Sub Remove(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster)
  End Interface
End Namespace

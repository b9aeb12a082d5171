' Typed collection of ILockBoxMapMaster items. Fill takes a map id and a record type code as
' strings, matching the MapId and RecordTypeCodeString each map master carries.
Namespace API.LockBoxInfo
  ''' <summary>
  ''' The members that the LockBoxMapMasters classes implement.
  ''' </summary>
  Public Interface ILockBoxMapMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.LockBoxInfo.ILockBoxMapMaster
    Overloads Sub Fill(ByVal MapId As String, ByVal RecordTypeCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxMapMaster) As Integer
    Overloads Function AddNew() As CALNENIX.API.LockBoxInfo.ILockBoxMapMaster
    Function CreateNew() As CALNENIX.API.LockBoxInfo.ILockBoxMapMaster
    Overloads Sub Remove(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxMapMaster)
  End Interface
End Namespace

' Typed collection of ILockBoxMapDetail items, indexed by Int32. Fill takes five strings: map id,
' record type, target table, field name and target column. All are passed as String even where the
' item exposes them as ICode.
Namespace API.LockBoxInfo
  ''' <summary>
  ''' The members that the LockBoxMapDetails classes implement.
  ''' </summary>
  Public Interface ILockBoxMapDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Int32) As CALNENIX.API.LockBoxInfo.ILockBoxMapDetail
    Overloads Sub Fill(ByVal MapId As String, ByVal RecordTypeCode As String, ByVal TargetTable As String, ByVal FieldName As String, ByVal TargetColumn As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxMapDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.LockBoxInfo.ILockBoxMapDetail
    Function CreateNew() As CALNENIX.API.LockBoxInfo.ILockBoxMapDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxMapDetail)
  End Interface
End Namespace

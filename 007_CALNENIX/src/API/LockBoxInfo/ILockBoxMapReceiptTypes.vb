' Typed collection of ILockBoxMapReceiptType items. Fill takes map id, record type and bank
' receipt type as strings, matching each item's MapId, RecordTypeCodeString and BankReceiptType.
' The Default Item gives indexed access.
Namespace API.LockBoxInfo
  ''' <summary>
  ''' The members that the LockBoxMapReceiptTypes classes implement.
  ''' </summary>
  Public Interface ILockBoxMapReceiptTypes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptType
    Overloads Sub Fill(ByVal MapId As String, ByVal RecordTypeCode As String, ByVal BankReceiptType As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptType) As Integer
    Overloads Function AddNew() As CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptType
    Function CreateNew() As CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptType
    Overloads Sub Remove(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptType)
  End Interface
End Namespace

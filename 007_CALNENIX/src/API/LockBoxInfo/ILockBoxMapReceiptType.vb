' Contract that pairs a bank receipt type string with a receipt type code under a map id and
' record type. Each code is available as ICode and String, and ReceiptTypeCodeList is an
' ICodeList. Audit and concurrency fields are read-only.
Namespace API.LockBoxInfo
  ''' <summary>
  ''' The members that the LockBoxMapReceiptType classes implement.
  ''' </summary>
  Public Interface ILockBoxMapReceiptType
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MapId() As String
    Property RecordTypeCode() As CALNENIX.API.Core.ICode
    Property RecordTypeCodeString() As String
    Property ReceiptTypeCode() As CALNENIX.API.Core.ICode
    Property ReceiptTypeCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property BankReceiptType() As String
    ReadOnly Property ReceiptTypeCodeList() As CALNENIX.API.Core.ICodeList
  End Interface
End Namespace

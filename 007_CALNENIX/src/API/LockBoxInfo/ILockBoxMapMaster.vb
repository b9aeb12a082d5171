' Contract for the record-type level of a lockbox map. It pairs MapId and a record type with an
' identifier located by start and end positions, plus a valid flag and a complex-file flag. It
' sits between ILockBoxMap (LckMapInfo) above and ILockBoxMapDetails (Details) below. It also
' exposes receipt-type mappings through two ILockBoxMapReceiptTypes properties. The three Boolean
' functions report on the setup.
Namespace API.LockBoxInfo
  ''' <summary>
  ''' The members that the LockBoxMapMaster classes implement.
  ''' </summary>
  Public Interface ILockBoxMapMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Function IsFieldMappingComplete() As Boolean
    Function IsFieldPositionValid() As Boolean
    Function ValidateSetup() As Boolean
    Property MapId() As String
    Property RecordTypeCode() As CALNENIX.API.Core.ICode
    Property RecordTypeCodeString() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Identifier() As String
    Property StartPosition() As Integer
    Property EndPosition() As Integer
    Property ValidFlag() As Boolean
    Property ComplexFileFlag() As Boolean
    ReadOnly Property Details() As CALNENIX.API.LockBoxInfo.ILockBoxMapDetails
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ReceiptTypes() As CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptTypes
    ReadOnly Property LckMapInfo() As CALNENIX.API.LockBoxInfo.ILockBoxMap
    ReadOnly Property LckMapReceiptTypes() As CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptTypes
  End Interface
End Namespace

' Contract for one field mapping under a map and record type. It holds a field name with Int32
' start and end positions, a map type, a constant value, and a target table and column. Record
' type, map type and target column each come as both an ICode and a String; the target table has
' only the ICode form.
Namespace API.LockBoxInfo
  ''' <summary>
  ''' The members that the LockBoxMapDetail classes implement.
  ''' </summary>
  Public Interface ILockBoxMapDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MapId() As String
    Property RecordTypeCode() As CALNENIX.API.Core.ICode
    Property FieldName() As String
    Property StartPosition() As Int32
    Property EndPosition() As Int32
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    Property MapTypeCode() As CALNENIX.API.Core.ICode
    Property ConstantValue() As String
    Property TargetTable() As CALNENIX.API.Core.ICode
    Property TargetColumn() As CALNENIX.API.Core.ICode
    Property MapTypeCodeString() As String
    Property RecordTypeCodeString() As String
    Property TargetColumnString() As String
  End Interface
End Namespace

' Contract for a per-table, per-column audit setting, with read-only audit stamps.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAuditSetup classes implement.
  ''' </summary>
  Public Interface ICustomerAuditSetup
    Inherits CALNENIX.API.Core.IBusinessObject
    Property TableName() As String
    Property ColumnName() As String
    ''' <summary>
    ''' AuditThisColumn is a String, not a Boolean, so the values it accepts are decided by
    ''' implementations.
    ''' </summary>
    Property AuditThisColumn() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

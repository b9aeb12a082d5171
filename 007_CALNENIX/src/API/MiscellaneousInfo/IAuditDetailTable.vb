' One detail-table entry under an audit master table. It holds the master and detail table names
' and a caption.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the AuditDetailTable classes implement.
  ''' </summary>
  Public Interface IAuditDetailTable
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterTable() As String
    Property DetailTable() As String
    Property Caption() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ''' <summary>
    ''' Moddoper is settable and sits where sibling records have a read-only ChangedBy.
    ''' </summary>
    Property Moddoper() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

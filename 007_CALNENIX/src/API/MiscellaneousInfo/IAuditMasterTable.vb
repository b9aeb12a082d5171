' One audited master table. It holds a name, a caption, audit fields including a settable
' Moddoper, and a read-only DetailTables collection.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the AuditMasterTable classes implement.
  ''' </summary>
  Public Interface IAuditMasterTable
    Inherits CALNENIX.API.Core.IBusinessObject
    Property TableName() As String
    Property Caption() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    Property Moddoper() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' DetailTables returns IAuditMasterDetailTables, not IAuditDetailTables.
    ''' </summary>
    ReadOnly Property DetailTables() As CALNENIX.API.MiscellaneousInfo.IAuditMasterDetailTables
  End Interface
End Namespace

' One next-number record. It pairs a table and column name with a Long NextId and carries
' read-only audit fields.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationNextNumber classes implement.
  ''' </summary>
  Public Interface IApplicationNextNumber
    Inherits CALNENIX.API.Core.IBusinessObject
    Property TableName() As String
    Property ColumnName() As String
    ''' <summary>
    ''' NextId is a writable Long, so values beyond the Integer range fit.
    ''' </summary>
    Property NextId() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

' Describes a table tied to a reporting application, with a sequence number, the name of its
' reporting job id column, a subsystem code and audit fields.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingApplicationTable classes implement.
  ''' </summary>
  Public Interface IReportingApplicationTable
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Application() As String
    Property TableName() As String
    Property SeqNumber() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property ReportingJobIdColumnName() As String
    ''' <summary>
    ''' Subsystem is an ICode with no String counterpart.
    ''' </summary>
    Property Subsystem() As CALNENIX.API.Core.ICode
  End Interface
End Namespace

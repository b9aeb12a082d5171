' Contract for a task activity with the same ids, type, date, description and audit members as
' IFundRaisingEventTaskActivity, but with no ParentTask getter. The ids and descriptive members
' are settable, while the audit fields and ConcurrencyId are read-only.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventTaskActvity classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventTaskActvity
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventTaskActivityId() As Long
    Property FundRaisingEventTaskId() As Long
    Property ShortDescription() As String
    Property ActivityTypeCode() As CALNENIX.API.Core.ICode
    Property ActivityTypeCodeString() As String
    Property ActivityDate() As Date
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

' Holds one term for a reviewer, keyed by a Long id and the customer pair. It carries begin and
' end dates, an availability flag, and approval, appointment and role codes. ActiveFlag, IsCurrent
' and the customer name fields are read-only.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractReviewerTerm classes implement.
  ''' </summary>
  Public Interface IAbstractReviewerTerm
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractReviewerTermId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property ReviewerApprovedForCode() As CALNENIX.API.Core.ICode
    Property BeginDate() As Date
    Property EndDate() As Date
    Property AvailableFlag() As Boolean
    Property Comments() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' ActiveFlag and IsCurrent have no setter, so their values come from the implementation, not
    ''' from callers.
    ''' </summary>
    ReadOnly Property ActiveFlag() As Boolean
    Property ReviewerAppointmentCode() As CALNENIX.API.Core.ICode
    Property ReviewerRoleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property IsCurrent() As Boolean
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CustomerLastFirstName() As String
    ''' <summary>
    ''' The String forms of the approval and role codes are settable apart from their ICode forms,
    ''' and the interface does not keep the two in step.
    ''' </summary>
    Property ReviewerApprovedForCodeString() As String
    Property ReviewerRoleCodeString() As String
  End Interface
End Namespace

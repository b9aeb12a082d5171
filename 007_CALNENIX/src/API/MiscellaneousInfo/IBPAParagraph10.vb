' One paragraph 10 record of a statement. It is identified by organization, unit, publication,
' statement date and issue date, and holds three Decimal figures, a job id and audit fields.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph10 classes implement.
  ''' </summary>
  Public Interface IBPAParagraph10
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Publication() As String
    Property StatementDate() As Date
    Property IssueDate() As Date
    Property AverageAnnualOrderPrice() As Decimal
    ''' <summary>
    ''' IssuesPerYear is Decimal rather than an integer type, so it can hold fractional values.
    ''' </summary>
    Property IssuesPerYear() As Decimal
    Property RenewalRatePaidSubscribers() As Decimal
    Property JobId() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

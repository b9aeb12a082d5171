' One paragraph 3A row of a statement, keyed the same way as paragraph 12 records. It carries
' primary and secondary codes with descriptions, a Long job id, and Decimal qualified totals split
' into paid and non-paid.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph3A classes implement.
  ''' </summary>
  Public Interface IBPAParagraph3A
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Publication() As String
    ''' <summary>
    ''' Dates here are declared as DateTime, the same type as Date in Visual Basic.
    ''' </summary>
    Property StatementDate() As DateTime
    Property IssueSeq() As Long
    Property PrimaryCodeDescription() As String
    Property IssueDate() As DateTime
    Property PrimaryDescription() As String
    Property SecondaryCodeDescription() As String
    Property SecondaryDescription() As String
    Property JobId() As Long
    ''' <summary>
    ''' TotalQualified, PercentTotalQualified, QualifiedNonPaid and QualifiedPaid are independent
    ''' Decimal properties; the interface does not derive one from another.
    ''' </summary>
    Property TotalQualified() As Decimal
    Property PercentTotalQualified() As Decimal
    Property QualifiedNonPaid() As Decimal
    Property QualifiedPaid() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

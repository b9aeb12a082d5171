' Editable row contract that adds region descriptions, a single-copy figure and an audit region
' break code to the usual organization, unit, publication, statement date and issue keys. The
' stamps and ConcurrencyId are read-only.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph4 classes implement.
  ''' </summary>
  Public Interface IBPAParagraph4
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Publication() As String
    Property StatementDate() As Date
    Property IssueSeq() As Long
    Property JobId() As Long
    Property RowNumber() As Decimal
    Property IssueDate() As Date
    Property QualifiedPaid() As Decimal
    Property RegionSubCodeDescription() As String
    Property QualifiedNonPaid() As Decimal
    Property TotalQualified() As Decimal
    Property SingleCopy() As Decimal
    Property RegionCodeDescription() As String
    ''' <summary>
    ''' The break code is offered both as this ICode and as the String in the next property, with
    ''' nothing here linking them.
    ''' </summary>
    Property AuditRegionBreakCode() As CALNENIX.API.Core.ICode
    Property AuditRegionBreakCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

' Editable row contract keyed by organization, unit, publication, statement date and issue
' sequence, carrying paid, non-paid and total qualified figures. The added and changed stamps and
' ConcurrencyId are getters only.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph3C classes implement.
  ''' </summary>
  Public Interface IBPAParagraph3C
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Publication() As String
    Property StatementDate() As Date
    Property IssueSeq() As Long
    Property AddressAnalysisCode() As CALNENIX.API.Core.ICode
    Property JobId() As Long
    Property IssueDate() As Date
    Property QualifiedPaid() As Decimal
    Property QualifiedNonPaid() As Decimal
    ''' <summary>
    ''' TotalQualified is a separate settable value; the interface does not derive it from
    ''' QualifiedPaid and QualifiedNonPaid.
    ''' </summary>
    Property TotalQualified() As Decimal
    Property RowNumber() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

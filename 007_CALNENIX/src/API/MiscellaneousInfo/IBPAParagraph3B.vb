' Editable row contract that also inherits IBPAInfoIssue, so one object serves both roles. The
' keys, qualification figures and job id are settable, while the added and changed stamps and
' ConcurrencyId are getters only.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph3B classes implement.
  ''' </summary>
  Public Interface IBPAParagraph3B
    Inherits CALNENIX.API.Core.IBusinessObject, CALNENIX.API.MiscellaneousInfo.IBPAInfoIssue
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Publication() As String
    Property StatementDate() As DateTime
    ''' <summary>
    ''' Long here and Int64 in the IBPAParagraph3Bs.Fill signature name the same type.
    ''' </summary>
    Property IssueSeq() As Long
    ''' <summary>
    ''' The method appears both as this ICode and as the String below, and nothing in the interface
    ''' ties the two together.
    ''' </summary>
    Property QualificationMethodCode() As CALNENIX.API.Core.ICode
    Property QualificationMethodCodeString() As String
    Property QualifiedWithin1YR() As Decimal
    Property QualifiedWithin2YR() As Decimal
    Property QualifiedWithin3YR() As Decimal
    Property TotalQualifiedPaid() As Decimal
    Property TotalQualifiedNonPaid() As Decimal
    Property QualificationSource() As String
    Property JobId() As Long
    Property RowNumber() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

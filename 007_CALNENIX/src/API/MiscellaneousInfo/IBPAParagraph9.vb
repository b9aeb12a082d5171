' Editable row contract combining a CirculationClaimYear, an audit agency code and issue identity
' with paid, non-paid, post-expire and average annual price figures. The stamps and ConcurrencyId
' are read-only.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph9 classes implement.
  ''' </summary>
  Public Interface IBPAParagraph9
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Publication() As String
    Property StatementDate() As Date
    ''' <summary>
    ''' CirculationClaimYear is a String, not a number, and IBPAParagraph9S.Fill takes it in the
    ''' same String form.
    ''' </summary>
    Property CirculationClaimYear() As String
    Property AuditAgencyCode() As CALNENIX.API.Core.ICode
    Property AuditAgencyCodeString() As String
    Property IssueDate() As Date
    Property IssueSeq() As Long
    Property QualifiedNonPaid() As Decimal
    Property QualifiedPaid() As Decimal
    Property PostExpire() As Decimal
    Property AverageAnnualPrice() As Decimal
    Property JobId() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

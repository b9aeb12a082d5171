' Read-only row contract exposing a subset of IBPAParagraph9's values: the four keys,
' CirculationClaimYear and the paid, non-paid, post-expire and average annual price figures. It
' has no issue or code members.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph91View classes implement.
  ''' </summary>
  Public Interface IBPAParagraph91View
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property Publication() As String
    ReadOnly Property StatementDate() As Date
    ReadOnly Property AverageAnnualPrice() As Decimal
    ReadOnly Property QualifiedNonPaid() As Decimal
    ReadOnly Property QualifiedPaid() As Decimal
    ReadOnly Property PostExpire() As Decimal
    ReadOnly Property CirculationClaimYear() As String
  End Interface
End Namespace

' Read-only row contract: every member is a getter, so callers read the description, the qualified
' total and the four identifying keys but cannot change them.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph3A1View classes implement.
  ''' </summary>
  Public Interface IBPAParagraph3A1View
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property SecondaryDescription() As String
    ReadOnly Property TotalQualified() As Decimal
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property Publication() As String
    ReadOnly Property StatementDate() As Date
  End Interface
End Namespace

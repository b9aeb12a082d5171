' Contract for one document an award asks for. It holds the type code as ICode and String, a
' description, a quantity, a required flag and sort order, with read-only audit fields and a
' concurrency id.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramDocument classes implement.
  ''' </summary>
  Public Interface IAwardProgramDocument
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AwardDocumentId() As Long
    Property AwardId() As Long
    Property DocumentTypeCode() As CALNENIX.API.Core.ICode
    Property DocumentTypeCodeString() As String
    Property Description() As String
    Property Quantity() As Integer
    Property RequiredFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Read-only, unlike Description, which callers can set.
    ''' </summary>
    ReadOnly Property WebDocumentDescription() As String
    Property SortOrder() As Integer
  End Interface
End Namespace

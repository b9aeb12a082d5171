' Contract for one recognition level an award offers. It holds the level code as ICode and String,
' a description, awarded amount, quantity, comments and sort order, with read-only audit fields.
' IAwardNomineeRecognition.AwardProgramRecognitionInfo returns this type.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramRecognition classes implement.
  ''' </summary>
  Public Interface IAwardProgramRecognition
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AwardRecognitionId() As Long
    Property AwardId() As Long
    Property RecognitionLevelCode() As CALNENIX.API.Core.ICode
    Property RecognitionLevelCodeString() As String
    Property Description() As String
    Property AwardedAmount() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property Comments() As String
    Property AwardQuantity() As Integer
    Property SortOrder() As Integer
    Sub DeleteRecognitionLevel()
  End Interface
End Namespace

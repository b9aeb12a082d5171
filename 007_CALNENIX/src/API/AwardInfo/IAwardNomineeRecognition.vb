' Contract for a recognition granted to one nominee under an award. It holds keys to the program
' recognition level, the award and the nominee's customer record (String master id plus Integer
' sub id), with the award date and comments. Read-only audit fields and navigation properties
' reach the related customer, award, nominee and program recognition records. AwardLevel,
' AwardWinnerName and AwardAmount are read-only values exposed beside those links.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNomineeRecognition classes implement.
  ''' </summary>
  Public Interface IAwardNomineeRecognition
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AwardNomineeRecognitionId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AwardRecognitionId() As Long
    Property AwardId() As Long
    Property AwardNomineeId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ReadOnly Property AwardWinnerNumber() As Integer
    Property AwardDate() As Date
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property AwardProgramInfo() As CALNENIX.API.AwardInfo.IAwardProgram
    ReadOnly Property AwardNomineeInfo() As CALNENIX.API.AwardInfo.IAwardNominee
    ReadOnly Property AwardProgramRecognitionInfo() As CALNENIX.API.AwardInfo.IAwardProgramRecognition
    ''' <summary>
    ''' Through this contract the level can be set as an ICode, while AwardProgramRecognitionInfo,
    ''' which returns the program's recognition record, is read-only.
    ''' </summary>
    Property RecognitionLevelCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AwardLevel() As String
    ReadOnly Property AwardWinnerName() As String
    ReadOnly Property AwardAmount() As Decimal
  End Interface
End Namespace

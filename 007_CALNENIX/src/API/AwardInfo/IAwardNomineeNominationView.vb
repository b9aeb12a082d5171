' Flat read model of a nomination combined with its nominee and first nominator, on
' IBusinessObject. The nominee and the first nominator each expose master and sub customer ids,
' label, first, middle, last and last-first names and a record type. Organization keys, nominee
' status as ICode, String and date, and the first-nomination flag can be set, while everything
' else is read-only. Scores appear as a Long total with Decimal average and median.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNomineeNominationView classes implement.
  ''' </summary>
  Public Interface IAwardNomineeNominationView
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ReadOnly Property AwardId() As Long
    ReadOnly Property AwardNomineeId() As Long
    ReadOnly Property NomineeCreatedOnlineFlag() As Boolean
    ReadOnly Property AwardNomineeNominationId() As Long
    ReadOnly Property NomineeMasterCustomerId() As String
    ''' <summary>
    ''' NomineeSubCustomerId is a String here, while IAwardNominee declares SubCustomerId as an
    ''' Integer. The first nominator's sub customer id below is also a String.
    ''' </summary>
    ReadOnly Property NomineeSubCustomerId() As String
    ReadOnly Property NomineeLabelName() As String
    ReadOnly Property NomineeFirstName() As String
    ReadOnly Property NomineeMiddleName() As String
    ReadOnly Property NomineeLastName() As String
    ReadOnly Property NomineeLastFirstName() As String
    ReadOnly Property NomineeRecordType() As String
    ReadOnly Property FirstNominatorMasterCustomerId() As String
    ReadOnly Property FirstNominatorSubCustomerId() As String
    ReadOnly Property FirstNominatorLabelName() As String
    ReadOnly Property FirstNominatorFirstName() As String
    ReadOnly Property FirstNominatorMiddleName() As String
    ReadOnly Property FirstNominatorLastName() As String
    ReadOnly Property FirstNominatorLastFirstName() As String
    ReadOnly Property FirstNominatorRecordType() As String
    ReadOnly Property NominationDate() As Date
    ReadOnly Property NomineeStatusDescription() As String
    Property NomineeStatusCode() As CALNENIX.API.Core.ICode
    Property NomineeStatusCodeString() As String
    Property NomineeStatusDate() As Date
    ReadOnly Property Nominee() As CALNENIX.API.AwardInfo.IAwardNominee
    Property FirstNominationFlag() As Boolean
    ReadOnly Property AverageScore() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property TotalScore() As Long
    ReadOnly Property MedianScore() As Decimal
  End Interface
End Namespace

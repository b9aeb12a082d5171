' Describes one output row of a reporting job, identified by job id and record number. It carries
' the same order, ship-to, product, rate, issue, grace and zone fields as the SUB670 processed
' row, except that it has no MergeId.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SUB671ProcessedRecords classes implement.
  ''' </summary>
  Public Interface ISUB671ProcessedRecords
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ReportingJobId() As Long
    Property RecordNumber() As Long
    Property Subsystem() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property OrderNumber() As String
    Property OrderLineNumber() As Decimal
    Property ShipMasterCustomerId() As String
    Property ShipSubCustomerId() As Integer
    Property ShipAddressId() As Long
    Property ParentProduct() As String
    Property ProductCode() As String
    ''' <summary>
    ''' The ICode properties (RateStructure, RateCode, FulfillStatusCode, ShipViaCode, ZoneId) each
    ''' have a String twin, giving typed and text access under matching names.
    ''' </summary>
    Property RateStructure() As CALNENIX.API.Core.ICode
    Property RateStructureString() As String
    Property RateCode() As CALNENIX.API.Core.ICode
    Property RateCodeString() As String
    Property OrderQuantity() As Long
    Property FulfillStatusCode() As CALNENIX.API.Core.ICode
    Property FulfillStatusCodeString() As String
    Property StartIssue() As Long
    Property EndIssue() As Long
    Property ShipViaCode() As CALNENIX.API.Core.ICode
    Property ShipViaCodeString() As String
    Property IssueSeq() As Long
    Property SupplementSeq() As Long
    Property IssueDate() As Date
    Property IssueDescription() As String
    Property GraceUnits() As Long
    Property OrderStartDate() As Date
    Property OrderEndDate() As Date
    Property ConsolidationId() As String
    Property ZoneId() As CALNENIX.API.Core.ICode
    Property ZoneIdString() As String
    ''' <summary>
    ''' Only these three audit members are get-only; every other member of this interface is
    ''' read-write.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property StartSupplement() As Long
    Property EndSupplement() As Long
    Property LastGraceIssue() As Long
    Property LastGraceSupplement() As Long
  End Interface
End Namespace

' Typed collection contract for SUB671 processed rows, narrowing the generic collection's members
' to ISUB671ProcessedRecords.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SUB671ProcessedRecordsList classes implement.
  ''' </summary>
  Public Interface ISUB671ProcessedRecordsList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecords
    ''' <summary>
    ''' Takes ReportingJobId and RecordNumber, the same two values that the element type exposes as
    ''' its first properties.
    ''' </summary>
    Overloads Sub Fill(ReportingJobId As Long, RecordNumber As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecords) As Integer
    Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecords
    Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecords
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISUB671ProcessedRecords)
  End Interface
End Namespace

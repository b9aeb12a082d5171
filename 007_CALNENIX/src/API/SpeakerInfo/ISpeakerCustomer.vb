' Describes the speaking terms recorded for one customer: permission flags for publishing,
' recording, photographing and interviewing, and a standard honorarium kept as text.
Namespace API.SpeakerInfo
  ''' <summary>
  ''' The members that the SpeakerCustomer classes implement.
  ''' </summary>
  Public Interface ISpeakerCustomer
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property AllowPublishFlag() As Boolean
    Property AllowRecordFlag() As Boolean
    Property AllowPhotographFlag() As Boolean
    Property AllowInterviewFlag() As Boolean
    Property StandardHonorarium() As String
    ''' <summary>
    ''' Here AddedBy, ChangedBy, ChangedOn and ConcurrencyId are writable; only AddedOn and Customer
    ''' are get-only.
    ''' </summary>
    Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    Property ChangedBy() As String
    Property ChangedOn() As Date
    Property ConcurrencyId() As Long
    ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer
  End Interface
End Namespace

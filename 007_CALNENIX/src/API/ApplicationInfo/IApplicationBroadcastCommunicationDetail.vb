' Defines the contract for one detail row of a broadcast communication. The row's sequence and
' parent communication id are read-only, while its delivery, customer and order fields are
' writable.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationBroadcastCommunicationDetail classes implement.
  ''' </summary>
  Public Interface IApplicationBroadcastCommunicationDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ApplicationBroadcastCommunicationDetailSeq() As Long
    ReadOnly Property ApplicationBroadcastCommunicationId() As Long
    Property DestinationAddress() As String
    ''' <summary>
    ''' The communication type, delivery status and error code are typed as ICode rather than as
    ''' plain strings.
    ''' </summary>
    Property CommunicationType() As CALNENIX.API.Core.ICode
    Property DeliveryStatusCode() As CALNENIX.API.Core.ICode
    Property MarketingMailDetailId() As Long
    Property NumberOfAttempts() As Decimal
    Property ProspectId() As String
    Property MasterCustomerId() As Integer
    Property SubCustomerId() As Integer
    Property OrderNumber() As String
    Property Duration() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property ErrorCode() As CALNENIX.API.Core.ICode
  End Interface
End Namespace

' Describes one logged delivery of a file to a customer. It links the customer id pair, product,
' order and line, and file, and records file size, bytes sent, remote IP, start and end times and
' a status.
Namespace API.DigitalContentDeliveryInfo
  ''' <summary>
  ''' The members that the DigitalContentDeliverySendLog classes implement.
  ''' </summary>
  Public Interface IDigitalContentDeliverySendLog
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' SendLogId, FileId and ConfirmationNumber are Decimal, although IDigitalContentDeliverySetup
    ''' declares FileId as Long.
    ''' </summary>
    Property SendLogId() As Decimal
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property ProductId() As Long
    Property FileId() As Decimal
    Property FileToSend() As String
    Property DocumentTitle() As String
    ''' <summary>
    ''' FileSize and BytesSent are both Decimal, so the two can be compared directly without
    ''' conversion.
    ''' </summary>
    Property FileSize() As Decimal
    Property BytesSent() As Decimal
    Property StatusDate() As DateTime
    Property RemoteIp() As String
    Property StartTime() As DateTime
    Property EndTime() As DateTime
    Property OrderNumber() As String
    Property ConfirmationNumber() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property FileInfo() As CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetup
    ReadOnly Property OrderInfo() As CALNENIX.API.OrderInfo.IOrderMaster
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    Property OrderLineNumber() As Integer
    ''' <summary>
    ''' Status is an ICode with no String twin.
    ''' </summary>
    Property Status() As CALNENIX.API.Core.ICode
  End Interface
End Namespace

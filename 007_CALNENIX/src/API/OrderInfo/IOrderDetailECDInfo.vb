' Contract for the digital content download record of one order line and file, keyed by
' OrderNumber, OrderLineNumber and FileId. It tracks status, status date, download count and a
' download-until date. NumberOfDownloadsPurchased and DCDFileDetails are read-only, so callers can
' read them here but cannot set them.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailECDInfo classes implement.
  ''' </summary>
  Public Interface IOrderDetailECDInfo
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderNumber() As String
    Property OrderLineNumber() As Decimal
    Property FileId() As Long
    Property StatusDate() As Date
    Property DownloadCount() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property OrderDetail() As CALNENIX.API.OrderInfo.IOrderDetail
    ReadOnly Property DCDFileDetails() As CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetupList
    ReadOnly Property NumberOfDownloadsPurchased() As Long
    Property Status() As CALNENIX.API.Core.ICode
    Property DownloadUntilDate() As Date
    Property StatusString() As String
  End Interface
End Namespace

Namespace API.DigitalContentDeliveryInfo
  ''' <summary>
  ''' The members that the DigitalContentDeliverySetup classes implement.
  ''' </summary>
  Public Interface IDigitalContentDeliverySetup
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' FileId is Long here, while IDigitalContentDeliverySendLog declares its FileId as Decimal.
    ''' </summary>
    Property FileId() As Long
    Property ProductId() As Long
    Property FileName() As String
    Property DocumentTitle() As String
    Property Description() As String
    Property ValidFrom() As Date
    Property ValidTo() As Date
    ''' <summary>
    ''' The limit is a Boolean flag and a separate Long count, so this interface lets
    ''' DownloadsAllowed be set whatever the flag holds.
    ''' </summary>
    Property LimitedDownloadsFlag() As Boolean
    Property DownloadsAllowed() As Long
    Property DisplayCopyrightFlag() As Boolean
    Property CopyrightText() As String
    ''' <summary>
    ''' The allowed time is an Integer whose unit comes from TimeToDownloadUnitCode or its String
    ''' twin.
    ''' </summary>
    Property AllowedTimeToDownload() As Integer
    Property TimeToDownloadUnitCode() As CALNENIX.API.Core.ICode
    Property TimeToDownloadUnitCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    Property IsFileUploadRequired() As Boolean
    Property FilePath() As String
    Property DisplayCopyrightAccessFlag() As Boolean
    Property AccessDownloadFlag() As Boolean
    Property AccessViewFlag() As Boolean
    Property DisplayWatermarkFlag() As Boolean
    Property ContentSourceCode() As CALNENIX.API.Core.ICode
    Property ContentSourceCodeString() As String
    Property ContentSize() As String
    Property ContentTypeCode() As CALNENIX.API.Core.ICode
    Property ContentTypeCodeString() As String
    Property WatermarkText() As String
    Property AllowPrintFlag() As Boolean
  End Interface
End Namespace

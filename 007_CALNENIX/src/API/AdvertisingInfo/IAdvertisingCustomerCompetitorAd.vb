' Records a competitor's advertisement observed for an advertiser. It covers the journal, issue
' date, size, position, page and comments, with read-only audit fields and advertiser lookup.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingCustomerCompetitorAd classes implement.
  ''' </summary>
  Public Interface IAdvertisingCustomerCompetitorAd
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The ad has its own Long ID and is also tied to the advertiser's master/sub customer key.
    ''' </summary>
    Property AdvertisingCustomerCompetitorAdId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property CompetitorJournalCode() As CALNENIX.API.Core.ICode
    Property JournalIssueDate() As Date
    Property AdTypeSizeDescription() As String
    Property PremiumPositionDescription() As String
    Property AdPage() As String
    Property Comments() As String
    ''' <summary>
    ''' The audit stamps and concurrency value have no setter on this interface.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property AdvertiserInfo() As CALNENIX.API.CustomerInfo.ICustomer
  End Interface
End Namespace

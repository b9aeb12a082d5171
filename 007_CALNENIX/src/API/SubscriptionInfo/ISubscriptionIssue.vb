' Describes one issue or supplement of a product, placed by ProductId, IssueSeq and SupplementSeq.
' It holds volume and issue labels, issue, fulfil and mail dates, quantity counts, page counts,
' advertising figures and ad production deadlines. It reaches its articles, fulfillments and
' product through get-only properties and can create articles for itself.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionIssue classes implement.
  ''' </summary>
  Public Interface ISubscriptionIssue
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property IssueSeq() As Long
    Property SupplementSeq() As Long
    Property Volume() As Integer
    Property Issue() As String
    Property Description() As String
    Property IssueDate() As Date
    Property FulfillDate() As Date
    Property MailDate() As Date
    Property OrderedQuantity() As Long
    Property DamagedQuantity() As Long
    Property FulfilledQuantity() As Long
    Property BackIssuesQuantity() As Long
    Property SingleCopyQuantity() As Long
    Property AvailableQuantity() As Long
    Property Pages() As Integer
    Property StartPage() As Integer
    Property AdvertisingPages() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Articles() As CALNENIX.API.SubscriptionInfo.ISubscriptionArticles
    ReadOnly Property Fulfillments() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillments
    ''' <summary>
    ''' IsIssueDateValid, IsMailDateValid, IssueEndDate and IsProductIssueBased are get-only results
    ''' that the caller reads but cannot assign.
    ''' </summary>
    ReadOnly Property IsIssueDateValid() As Boolean
    ReadOnly Property IsMailDateValid() As Boolean
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property IssueEndDate() As Date
    ReadOnly Property IsProductIssueBased() As Boolean
    Property AdvertisingDisplayAdPages() As Integer
    Property AdvertisingClassifiedAdPages() As Integer
    Property AdSpaceCloseDate() As Date
    Property DigitalFileDueDate() As Date
    Property ArtDueDate() As Date
    Property CopyDueDate() As Date
    Property CameraReadyDueDate() As Date
    ''' <summary>
    ''' AdvertisingPercent and the Calculated figures are get-only Decimals, while AdvertisingPages,
    ''' AdvertisingDisplayAdPages and AdvertisingClassifiedAdPages are settable Integers.
    ''' </summary>
    ReadOnly Property AdvertisingPercent() As Decimal
    ReadOnly Property IsFulfilled() As Boolean
    ReadOnly Property CalculatedAdvertisingPercent() As Decimal
    ReadOnly Property CalculatedAdvertisingPages() As Decimal
    ReadOnly Property CalculatedDisplayAdPages() As Decimal
    ReadOnly Property CalculatedClassifiedAdPages() As Decimal
    Property ReplacementQTY() As Long
    ''' <summary>
    ''' Unlike ISubscriptionArticles.CreateArticle, this takes no product or issue position;
    ''' PageNumber defaults to 0.
    ''' </summary>
    Function CreateArticle(Title As String, Description As String, ArticleClassCode As String, Optional PageNumber As Integer = 0) As CALNENIX.API.SubscriptionInfo.ISubscriptionArticle
  End Interface
End Namespace

' Describes one article in a subscription issue, placed by ProductId, IssueSeq and SupplementSeq,
' with a title, page, class code and description. It reaches its authors, issue and product
' through get-only properties and can create author entries itself.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionArticle classes implement.
  ''' </summary>
  Public Interface ISubscriptionArticle
    Inherits CALNENIX.API.Core.IBusinessObject
    Property SubArticleId() As Long
    Property ProductId() As Long
    Property IssueSeq() As Long
    Property SupplementSeq() As Long
    Property Title() As String
    Property PageNumber() As Integer
    Property ArticleClassCode() As CALNENIX.API.Core.ICode
    Property ArticleClassCodeString() As String
    Property Description() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Authors() As CALNENIX.API.SubscriptionInfo.ISubscriptionArticleAuthors
    ReadOnly Property Issue() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    ''' <summary>
    ''' AuthorMasterCustomer defaults to Nothing and AuthorSubCustomer defaults to 0, so a call may
    ''' pass just a name and a participation code. Unlike the collection's CreateArticleAuthor, this
    ''' one takes no SubArticleId.
    ''' </summary>
    Function CreateArticleAuthor(ByVal AuthorName As String, ByVal AuthorParticipationCode As String, Optional ByVal AuthorMasterCustomer As String = Nothing, Optional ByVal AuthorSubCustomer As Integer = 0) As CALNENIX.API.SubscriptionInfo.ISubscriptionArticleAuthor
  End Interface
End Namespace

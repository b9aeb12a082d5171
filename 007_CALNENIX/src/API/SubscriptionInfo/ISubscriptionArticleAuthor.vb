' Describes one author credit on an article: the article id, a customer pair, a free-text name and
' a participation code in ICode and String form. It also has get-only links to the customer and
' the article.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionArticleAuthor classes implement.
  ''' </summary>
  Public Interface ISubscriptionArticleAuthor
    Inherits CALNENIX.API.Core.IBusinessObject
    Property SubArticleAuthorId() As Long
    Property SubArticleId() As Long
    Property AuthorMasterCustomer() As String
    Property AuthorSubCustomer() As Integer
    Property AuthorName() As String
    Property AuthorParticipationCode() As CALNENIX.API.Core.ICode
    Property AuthorParticipationCodeString() As String
    ReadOnly Property AuthorCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property Article() As CALNENIX.API.SubscriptionInfo.ISubscriptionArticle
  End Interface
End Namespace

' Typed collection contract for article authors, with a shadowed Item and with Add, AddNew,
' CreateNew and Remove narrowed to ISubscriptionArticleAuthor.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionArticleAuthors classes implement.
  ''' </summary>
  Public Interface ISubscriptionArticleAuthors
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionArticleAuthor
    Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionArticleAuthor) As Integer
    Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionArticleAuthor
    Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionArticleAuthor
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionArticleAuthor)
    ''' <summary>
    ''' Takes SubArticleId first, which the article-level CreateArticleAuthor does not. The customer
    ''' arguments default to Nothing and 0, so a call such as CreateArticleAuthor(5, name, code)
    ''' passes those defaults for them.
    ''' </summary>
    Function CreateArticleAuthor(SubArticleId As Long, AuthorName As String, AuthorParticipationCode As String, Optional AuthorMasterCustomer As String = Nothing, Optional AuthorSubCustomer As Integer = 0) As CALNENIX.API.SubscriptionInfo.ISubscriptionArticleAuthor
  End Interface
End Namespace

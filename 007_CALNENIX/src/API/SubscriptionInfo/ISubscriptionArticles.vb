' Typed collection contract for subscription articles, narrowing the generic collection's members
' to ISubscriptionArticle and adding a Fill by id and a factory.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionArticles classes implement.
  ''' </summary>
  Public Interface ISubscriptionArticles
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionArticle
    Overloads Sub Fill(ByVal SubArticleId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionArticle) As Integer
    Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionArticle
    Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionArticle
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionArticle)
    ''' <summary>
    ''' Takes the issue position (ProductId, IssueSeq, SupplementSeq), which
    ''' ISubscriptionIssue.CreateArticle omits; PageNumber is optional and defaults to 0.
    ''' </summary>
    Function CreateArticle(ByVal ProductId As Long, ByVal IssueSeq As Long, ByVal SupplementSeq As Long, ByVal Title As String, ByVal Description As String, ByVal ArticalClassCode As String, Optional ByVal PageNumber As Integer = 0) As CALNENIX.API.SubscriptionInfo.ISubscriptionArticle
  End Interface
End Namespace

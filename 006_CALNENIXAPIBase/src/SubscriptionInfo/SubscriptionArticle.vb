' Adds edit rules to a subscription article on top of its generated base. Product and issue
' numbers can change only while the article is in the Created state. Each change marks the related
' child object unfilled, then looks it up again under the new key. The result of that lookup
' decides whether a validation issue is raised or cleared. New authors are created through the
' Authors collection and tied to this article's SubArticleId.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Base.ProductInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.Common

Namespace SubscriptionInfo
    <Serializable()> _
    Public Class SubscriptionArticle
        Inherits Generated.SubscriptionInfo.SubscriptionArticle

#Region "Constructors"
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

#Region "Properties"
        Public Overrides Property ProductId() As Long
            Get
                Return CType(Getter("ProductId"), Long)
            End Get
            Set(ByVal Value As Long)
                ' Once the article has left the Created state, the assignment is silently dropped,
                ' so an existing article keeps its product.
                If ObjectState = Enumerations.BusinessObjectState.Created Then
                    Setter("ProductId", Value)
                    RefreshChildObject("Product")
                    ' Order matters here. The value is stored and the cached Product marked stale
                    ' before Product is read, so the check sees the product for the new id, not
                    ' the old one.
                    InvalidProductIssue.Assert(Product Is Nothing, Me, Value)
                End If
            End Set
        End Property
#End Region

#Region "Overridden Properties"
        Public Overrides Property IssueSeq() As Long
            Get
                Return CType(Getter("IssueSeq"), Long)
            End Get
            Set(ByVal Value As Long)
                If ObjectState = Enumerations.BusinessObjectState.Created Then
                    Setter("IssueSeq", Value)
                    RefreshChildObject("Issue")
                    ValidateIssue()
                End If
            End Set
        End Property

        Public Overrides Property SupplementSeq() As Long
            Get
                Return CType(Getter("SupplementSeq"), Long)
            End Get
            Set(ByVal Value As Long)
                ' A supplement is taken only once IssueSeq is above zero, so callers must set
                ' IssueSeq first. With IssueSeq at 0 the supplement value is ignored.
                If (ObjectState = Enumerations.BusinessObjectState.Created) AndAlso (IssueSeq > 0) Then
                    Setter("SupplementSeq", Value)
                    ' Issue is refreshed here as well, so ValidateIssue checks the issue lookup
                    ' under the new supplement number.
                    RefreshChildObject("Issue")
                    ValidateIssue()
                End If
            End Set
        End Property
#End Region

#Region "Overridden Methods"
        Public Overrides Function CreateArticleAuthor(ByVal AuthorName As String, ByVal AuthorParticipationCode As String, Optional ByVal AuthorMasterCustomer As String = Nothing, Optional ByVal AuthorSubCustomer As Integer = 0) As ISubscriptionArticleAuthor
            Return Authors.CreateArticleAuthor(SubArticleId, AuthorName, AuthorParticipationCode, AuthorMasterCustomer, AuthorSubCustomer)
        End Function
#End Region

#Region "Private Methods"
        Private Sub RefreshChildObject(ByVal ChildObjectName As String)
            If Children(ChildObjectName) IsNot Nothing Then
                Children(ChildObjectName).IsFilled = False
            End If
        End Sub

        Private Sub ValidateIssue()
            If Issue Is Nothing Then
                ValidationIssues.Add(New IssueNumberDoesNotExistsIssue(Me, IssueSeq))
            Else
                ' Removing by key means that correcting IssueSeq or SupplementSeq to a value that
                ' resolves clears the issue raised by an earlier failed value.
                Dim Key As String = IssueNumberDoesNotExistsIssue.GetKey(Me)
                If ValidationIssues.Contains(Key) Then ValidationIssues.Remove(Key)
            End If
        End Sub
#End Region

    End Class
End Namespace

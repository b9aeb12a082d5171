' Adds a factory method that appends a new subscription article to the collection. It sets the
' article's product, issue, supplement, text, class code and page number from the arguments.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.SettingInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.SubscriptionInfo

Namespace SubscriptionInfo


#Region "Implementation"

    <Serializable()> _
    Public Class SubscriptionArticles
        Inherits CALNENIX.API.Generated.SubscriptionInfo.SubscriptionArticles

#Region "Generated Code"
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
#End Region

        ''' <summary>
        ''' Returns the article AddNew placed in this collection; every field is written, including
        ''' PageNumber, which becomes 0 when the argument is omitted.
        ''' </summary>
        Public Overrides Function CreateArticle(ByVal ProductId As Long, ByVal IssueSeq As Long, ByVal SupplementSeq As Long, ByVal Title As String, ByVal Description As String, ByVal ArticalClassCode As String, Optional ByVal PageNumber As Int32 = 0) As ISubscriptionArticle

            Dim Article As ISubscriptionArticle

            Article = AddNew()
            With Article
                .ProductId = ProductId
                .IssueSeq = IssueSeq
                .SupplementSeq = SupplementSeq
                .Title = Title
                .Description = Description
                ' The class code comes from the ArticalClassCode parameter and is set through the
                ' Code of the code object.
                .ArticleClassCode.Code = ArticalClassCode
                .PageNumber = PageNumber
            End With

            Return Article

        End Function
    End Class

#End Region
End Namespace

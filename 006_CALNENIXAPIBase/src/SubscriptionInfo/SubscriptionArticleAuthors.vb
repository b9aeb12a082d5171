' Adds a factory method that appends a new article author to the collection and fills it from the
' arguments. The author's customer link is written only when a master customer is supplied.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.SettingInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.SubscriptionInfo

Namespace SubscriptionInfo


#Region "Implementation"

    <Serializable()> _
    Public Class SubscriptionArticleAuthors
        Inherits CALNENIX.API.Generated.SubscriptionInfo.SubscriptionArticleAuthors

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
        ''' Returns the author that AddNew placed in this collection, so the caller does not add it
        ''' again.
        ''' </summary>
        Public Overrides Function CreateArticleAuthor(ByVal SubArticleId As Int64, ByVal AuthorName As String, ByVal AuthorParticipationCode As String, Optional ByVal AuthorMasterCustomer As String = Nothing, Optional ByVal AuthorSubCustomer As Int32 = 0) As ISubscriptionArticleAuthor

            Dim Author As ISubscriptionArticleAuthor

            Author = AddNew()
            With Author
                .SubArticleId = SubArticleId
                .AuthorName = AuthorName
                ' Sets the Code of the author's participation code object instead of replacing the
                ' object.
                .AuthorParticipationCode.Code = AuthorParticipationCode

                ' Only Nothing skips the customer link, so an empty string still counts as
                ' supplied. When skipped, AuthorSubCustomer is ignored too. Example:
                ' CreateArticleAuthor(7, name, code) leaves both customer fields as AddNew set
                ' them.
                If Not (AuthorMasterCustomer Is Nothing) Then
                    .AuthorMasterCustomer = AuthorMasterCustomer
                    .AuthorSubCustomer = AuthorSubCustomer
                End If
            End With

            Return Author

        End Function
    End Class

#End Region
End Namespace

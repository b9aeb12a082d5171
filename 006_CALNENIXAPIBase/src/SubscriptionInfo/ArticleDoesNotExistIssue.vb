' Builds an error-severity validation issue that needs no user response and whose message says the
' given article id does not exist for the author.
Imports CALNENIX.API.Core.Validation

Namespace SubscriptionInfo
    <Serializable()> _
    Public Class ArticleDoesNotExistIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal ArticleId As Long)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Article Does Not Exist Issue"
            Message = ArticleId & " for the author does not exists."
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            ' The key is the object's Guid and this type's full name, so issues for different
            ' article ids on the same object share one key.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ArticleDoesNotExistIssue).FullName)
        End Function
    End Class
End Namespace

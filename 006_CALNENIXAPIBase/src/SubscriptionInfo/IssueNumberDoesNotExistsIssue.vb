' Builds an error-severity validation issue saying a supplement cannot be created because the
' given issue number does not exist for the product.
Namespace SubscriptionInfo
    <Serializable()> _
    Public Class IssueNumberDoesNotExistsIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal IssueNumber As Long)
            MyBase.New(BusinessObject)
            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Issue Number Does Not Exists Issue"
            Message = IssueNumber & " does not exists for the product. Therfore supplement cannot be created."
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            ' The issue number is not in the key, so all of one object's issues of this type map
            ' to the same Guid-and-type key.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(IssueNumberDoesNotExistsIssue).FullName)
        End Function
    End Class
End Namespace

' Builds an error-severity validation issue on a business object, reporting that no subscription
' product exists for the given parent product value.
Namespace SubscriptionInfo
    <Serializable()> _
    Public Class InvalidParentProductIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal ParentProduct As String)
            MyBase.New(BusinessObject)
            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Parent Product Issue"
            Message = "Subscription product with ParentProduct " + ParentProduct + " does not exist."
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            ' The key holds only the object's Guid and this type's full name; the parent product
            ' value plays no part in it.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidParentProductIssue).FullName)
        End Function
    End Class
End Namespace

' Builds an error-severity validation issue that needs no response and says the issue date is
' invalid for a given issue number on a business object.
Namespace SubscriptionInfo
    <Serializable()> _
    Public Class InvalidIssueDateIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal IssueNumber As Long)
            MyBase.New(BusinessObject)
            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Issue date"
            Message = "Issue date is invalid for Issue number " & IssueNumber
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            ' The key is the object's Guid plus this type's full name; the issue number is not
            ' part of it.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidIssueDateIssue).FullName)
        End Function
    End Class
End Namespace

' Builds an error-severity validation issue that needs no response and reports a duplicate issue
' definition for a given issue number on a business object.
Namespace SubscriptionInfo
    <Serializable()> _
    Public Class DuplicateIssueDefinition
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal IssueNumber As Long)
            MyBase.New(BusinessObject)
            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Duplicate Issue Definition"
            Message = "Duplicate Issue defined for Issue number " & IssueNumber
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            ' The key joins the object's Guid and this type's full name. The issue number is left
            ' out, so duplicates of different numbers on one object share a key.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateIssueDefinition).FullName)
        End Function
    End Class
End Namespace

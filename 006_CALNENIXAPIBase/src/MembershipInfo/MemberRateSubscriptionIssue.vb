' Raises or clears an Error-level validation issue that blocks a Member Rate Subscription record
' for a product whose Product Type is CAC. Assert adds it when the expression is true and removes
' it by GetKey's key otherwise.
Imports CALNENIX.API.Core.Validation

Namespace MembershipInfo
    <Serializable()> _
    Public Class MemberRateSubscriptionIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Member Rate Subscription record cannot be added for products with Product Type 'CAC'")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            ' The key is the object's Guid, a colon, this type's full name and a closing colon, so
            ' a Nothing object throws here.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MemberRateSubscriptionIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New MemberRateSubscriptionIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
End Namespace

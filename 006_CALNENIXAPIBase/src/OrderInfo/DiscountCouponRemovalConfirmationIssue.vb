' Yes/no confirmation shown before removing an automatically populated discount; its message and
' subsystem come from the ValidationIssue attribute rather than from the constructor.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues
Namespace OrderInfo
    <Serializable(), ValidationIssueAttribute(Message:="This is an auto populated discount, once deleted it can not be applied again. Do you want to continue?", Subsystem:="ORD")>
    Partial Public Class DiscountCouponRemovalConfirmationIssue : Inherits YesNoIssue

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' An empty string goes to the YesNoIssue base in place of a unique key, so GetKey
            ' likewise ends with a bare trailing colon.
            MyBase.New(BusinessObject, String.Empty)
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DiscountCouponRemovalConfirmationIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

            ' There is no Nothing check, so the object must be non-null either way.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DiscountCouponRemovalConfirmationIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If

        End Sub

    End Class

End Namespace

' Locks a coupon type's code once an order has used it, using a serious issue on the business
' object that Assert adds only when absent and removes only when present.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Namespace OrderInfo
    <System.Serializable()>
    Public Class OrderExistsForCouponIssue
        Inherits IssueBase

        Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Serious
            Caption = "Order Exists for this Coupon Issue"
            Message = "Coupon Code has already been used in the order for this coupon type . Cannot be changed."
        End Sub

        Shared Sub Assert(ByVal Expression As Boolean, BusinessObject As BusinessObject)
            ' The key is computed before branching and GetKey has no Nothing check, so
            ' BusinessObject must not be Nothing here.
            Dim sKey As String = GetKey(BusinessObject)
            If Expression Then
                ' Checking Contains before Add means repeated true calls keep a single issue.
                If (BusinessObject.ValidationIssues.Contains(sKey)) = False Then
                    BusinessObject.ValidationIssues.Add(New OrderExistsForCouponIssue(BusinessObject))
                End If
            Else
                If BusinessObject.ValidationIssues.Contains(sKey) Then

                    BusinessObject.ValidationIssues.Remove(sKey)
                End If
            End If

        End Sub

        Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrderExistsForCouponIssue).FullName)
        End Function
    End Class
End Namespace

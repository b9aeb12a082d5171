' Marks a coupon type as unchangeable with a serious issue once its coupon code has been allotted
' to customers.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Namespace OrderInfo
    <System.Serializable()>
    Public Class CouponAllotedToCustomerIssue
        Inherits IssueBase

        Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Serious
            Caption = "Coupon alloted to customer  Issue"

            Message = "Coupon Code has already been allotted to customers for this coupon type. Cannot be changed."
        End Sub
        Shared Sub Assert(Expression As Boolean, BusinessObject As BusinessObject)
            ' Neither this method nor GetKey checks for Nothing, so BusinessObject must be set,
            ' because reading Guid on Nothing throws.
            Dim sKey As String = CouponAllotedToCustomerIssue.GetKey(BusinessObject)
            If Expression Then
                ' Adding only when the key is absent keeps repeated true calls from creating a
                ' second entry, and a false call removes the entry only if it is present.
                If (BusinessObject.ValidationIssues.Contains(sKey)) = False Then
                    BusinessObject.ValidationIssues.Add(New CouponAllotedToCustomerIssue(BusinessObject))
                End If
            Else
                If BusinessObject.ValidationIssues.Contains(sKey) Then

                    BusinessObject.ValidationIssues.Remove(sKey)
                End If
            End If

        End Sub

        Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CouponAllotedToCustomerIssue).FullName)
        End Function
    End Class
End Namespace

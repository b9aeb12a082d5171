' Reports, as a minor issue on a business object, a customer coupon whose expiration end date
' falls before its begin date. The caller makes the comparison and passes the result to Assert,
' which adds or clears the issue.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Namespace OrderInfo
    <System.Serializable()>
    Public Class InvalidCustomerCouponEndDateIssue
        Inherits IssueBase

        Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Minor
            Caption = "Invalid Customer Coupon End Date Issue"
            Message = "Customer coupon expiration end date cannot be less than coupon begin date."
        End Sub
        Shared Sub Assert(Expression As Boolean, BusinessObject As BusinessObject)
            If BusinessObject Is Nothing = False Then
                If Expression = True Then
                    BusinessObject.ValidationIssues.Add(New InvalidCustomerCouponEndDateIssue(BusinessObject))
                Else
                    ' Clearing goes through GetKey, so the removal finds the issue only if the
                    ' collection keys it by the same Guid and full type name string.
                    Dim sKey As String = GetKey(BusinessObject)
                    If (BusinessObject.ValidationIssues.Contains(sKey)) Then
                        BusinessObject.ValidationIssues.Remove(sKey)
                    End If
                End If
            End If

        End Sub

        Shared Function GetKey(BusinessObject As IBusinessObject) As String
            If BusinessObject Is Nothing = False Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCustomerCouponEndDateIssue).FullName)
            End If
            Return String.Empty
        End Function
    End Class
End Namespace

' Defines a warning that coupons earned by this product purchase are already used in an order. Its
' shared Assert adds the issue to a business object or removes it, following a Boolean condition
' that the caller computes.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    ''' <summary>
    ''' Issue Raised when the coupon earned by purchase of a product is used toward purchase of a subsequent order
    ''' </summary>
    <Serializable()> _
  Public Class EarnedCouponIsAlreadyUsedIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)

            ' Only Severity, Caption and Message are set after the base constructor.
            ' ResponseRequired keeps whatever value the base gives it.
            MyBase.New(BusinessObject)


            Severity = IssueSeverityEnum.Warning
            Caption = "Earned Coupon Is Already Used"
            Message = "Coupon(s) earned by this product purchase is being used in order."
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(EarnedCouponIsAlreadyUsedIssue).FullName)
        End Function

        ''' <summary>
        ''' When Expression is True a new issue is added; when it is False the issue is removed by
        ''' its "&lt;guid&gt;:&lt;type name&gt;:" key. Shadows hides any inherited Assert of the
        ''' same name.
        ''' </summary>
        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New EarnedCouponIsAlreadyUsedIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
